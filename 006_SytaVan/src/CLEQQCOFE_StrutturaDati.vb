Partial Public Class CLEQQCOFE
    Inherits CLE__BASE

    ''' <summary>
    ''' This method builds the whole invoice object for idBusiness from the tables loaded by the
    ''' business layer. It returns False with a message in strErrore when a lookup fails, a required
    ''' mapping is missing, or an exception occurs.
    ''' </summary>
    Public Overridable Function CreazioneStrutturaDatiFattElettr(ByVal idBusiness As Integer, ByRef oFattura As FattElettrScambio.FatturaElettronicaType, ByRef strErrore As String) As Boolean
        ' bResult is the single value returned at the end. It becomes True only as the last
        ' statement of the Try block. If any exception reaches the Catch, it stays False, and the
        ' caller gets False together with the text placed in strErrore.
        Dim bResult As Boolean
        ' Every table and row below starts as Nothing and is filled through ByRef parameters,
        ' first by GetTabelleFatturazione and then by the per-row lookups. Apart from dtCausali,
        ' the code reads Rows.Count on these tables without testing for Nothing. Each lookup
        ' therefore has to return a table object, empty when there is no data. A Nothing table
        ' would raise an exception that ends in the Catch.
        Dim dtRowIntestazioneFattura As DataRow = Nothing
        Dim dtRowCliente As DataRow = Nothing
        Dim dtDettaglioLinee As DataTable = Nothing
        Dim dtRiepilogoIVa As DataTable = Nothing
        Dim dtDatiCassaPrevidenziale As DataTable = Nothing
        Dim dtScontiMaggiorazioni As DataTable = Nothing
        ' dtScontiMaggiorazioniRiga holds line-level discounts and is refilled by GetScontiRiga
        ' for each invoice line. dtScontiMaggiorazioni, by contrast, holds the document-level
        ' discounts loaded once at the start.
        Dim dtScontiMaggiorazioniRiga As DataTable = Nothing
        Dim dtDatiOrdineAcquisto As DataTable = Nothing
        Dim dtDatiContratto As DataTable = Nothing
        Dim dtDatiConvenzione As DataTable = Nothing
        Dim dtDatiRicezione As DataTable = Nothing
        Dim dtDatiFattureCollegate As DataTable = Nothing
        Dim dtDatiSAL As DataTable = Nothing
        Dim dtDatiDDT As DataTable = Nothing
        Dim dtDatiTrasporto As DataTable = Nothing
        ' These four tables hold the line references for one contract, convention, receipt or
        ' linked invoice at a time. Each is overwritten by its lookup on every parent row, so the
        ' code reads it right after the call and never keeps it across iterations.
        Dim dtRifLineeContratto As DataTable = Nothing
        Dim dtRifLineeConvenzione As DataTable = Nothing
        Dim dtRifLineeRicezione As DataTable = Nothing
        Dim dtRifLineeFattColl As DataTable = Nothing
        ' dtDettaglioDdt, dtCodiciArticolo, dtAltriDatiGestionali and dtDettaglioPagamento follow
        ' the same pattern: one lookup per parent row, read at once, then replaced by the next
        ' call.
        Dim dtDettaglioDdt As DataTable = Nothing
        Dim dtCodiciArticolo As DataTable = Nothing
        Dim dtAltriDatiGestionali As DataTable = Nothing
        Dim dtDatiPagamento As DataTable = Nothing
        Dim dtDettaglioPagamento As DataTable = Nothing
        Dim dtFatturaElettronicAttachament As DataTable = Nothing
        Dim dtCausali As DataTable = Nothing

        ' dtrTestata supplies only the two document-type flags read just after loading.
        ' dtrCedentePrestatore supplies the seller, the third party and the seller's fiscal
        ' representative for the header.
        Dim dtrTestata As DataRow = Nothing
        Dim dtrCedentePrestatore As DataRow = Nothing
        ' dtrDatiOrdine is a general cursor row, reused in turn for order rows, the line
        ' references of contracts, conventions, receipts, linked invoices and DDTs, the transport
        ' row, invoice lines, VAT summary rows, payment rows and attachments. Each section assigns
        ' it before reading it, so no value carries over from one section to the next.
        Dim dtrDatiOrdine As DataRow = Nothing
        ' dtrDettaglio is the inner cursor for the child rows of an invoice line or payment row:
        ' article codes, line discounts, other management data and payment details.
        Dim dtrDettaglio As DataRow = Nothing
        ' Ciclo and CicloDettaglio are shared outer and inner loop indexes. Every For statement
        ' resets them, so their values between sections carry no meaning.
        Dim Ciclo As Integer = 0
        Dim CicloDettaglio As Integer = 0
        ' The -1 start values force the first row of the order loop into a new group, as long as
        ' no real id equals -1.
        Dim IdDatiOrdineAcquisto As Integer = -1
        ' ContatoreRigaOrdine counts the DatiOrdineAcquisto entries opened so far, so the current
        ' entry is at index ContatoreRigaOrdine - 1. ContatoreNumLinea counts the rows added to
        ' the current entry and gives its RiferimentoNumeroLinea index the same way.
        Dim ContatoreRigaOrdine As Integer = 0
        Dim ContatoreNumLinea As Integer = 0
        Dim IdDatiDdtDettaglio As Integer = -1

        ' idDdtDett holds the DDT detail id of the order row being read. IdDatiDdtDettaglio keeps
        ' the value from the previous row for the grouping test.
        Dim idDdtDett As Integer = 0
        ' Both flags start False. When dtrTestata comes back as Nothing, the document is treated
        ' as ordinary and the header gets neither the seller block nor the third-party issuer.
        Dim bIsSubFornitura As Boolean = False
        Dim bIsAutofattura As Boolean = False
        ' The Try covers the whole build. The Catch turns any exception into strErrore text
        ' instead of letting it reach the caller. This includes an exception from a column name
        ' missing in a row or from a failed conversion.
        Try
            'Recupero delle varie tabelle
            If Not oCldCofe.GetTabelleFatturazione(idBusiness, dtRowIntestazioneFattura, dtRowCliente, dtDettaglioLinee, dtRiepilogoIVa, dtDatiCassaPrevidenziale, dtScontiMaggiorazioni, dtDatiOrdineAcquisto, dtDatiContratto, dtDatiConvenzione, dtDatiRicezione, dtDatiFattureCollegate, dtDatiSAL, dtDatiDDT, dtDatiTrasporto, dtDatiPagamento, dtFatturaElettronicAttachament, dtCausali, dtrTestata, dtrCedentePrestatore, strErrore) Then
                ' GetTabelleFatturazione receives strErrore ByRef and has already set it. oFattura
                ' has not been assigned yet, so the caller's reference is left exactly as it was
                ' passed in.
                Return False
            End If

            'Recupero la testata per sapere se devo creare una subfornitura
            If Not dtrTestata Is Nothing Then
                ' Self-billing is tested first. When both flags are "S", only bIsSubFornitura is
                ' set, and the sender block below is built with a third party.
                If NTSCStr(dtrTestata("hh_isSelfBilling")).ToUpper = "S" Then
                    bIsSubFornitura = True
                ElseIf NTSCStr(dtrTestata("hh_isAutofattura")).ToUpper = "S" Then
                    bIsAutofattura = True
                End If
            End If

            'Creazione intestazione della fattura
            oFattura = New FattElettrScambio.FatturaElettronicaType
            ' From the assignment above onward, oFattura points at the new invoice, so every later
            ' Return False leaves the caller holding a partly built object. The header is filled
            ' first and stays attached even if the body fails.
            oFattura.FatturaElettronicaHeader = New FattElettrScambio.FatturaElettronicaHeaderType
            With oFattura.FatturaElettronicaHeader
                ' Only "S", in any case, makes the customer private. Null or any other value gives
                ' False.
                .ClientePrivato = If(NTSCStr(dtRowCliente("ClientePrivato")).ToUpper = "S", True, False)
                ' The recipient code and the PEC address are trimmed before use. Values for other
                ' fields in this block are copied as read.
                If Not IsStringaNulla(dtRowCliente, "ClienteCodiceDestinatario") Then .CodiceDestinatario = NTSCStr(dtRowCliente("ClienteCodiceDestinatario")).Trim
                ' PECClientePrivato depends only on its own column, not on ClientePrivato. A PEC
                ' address can therefore be written even when the customer is not flagged private.
                If Not IsStringaNulla(dtRowCliente, "IndirizzoPecCliPriv") Then .PECClientePrivato = NTSCStr(dtRowCliente("IndirizzoPecCliPriv")).Trim
                '-----------------
                'Cedente Prest. 
                '-----------------

                If bIsAutofattura Or bIsSubFornitura Then
                    ' CedentePrestatore is created only on this path. For an ordinary invoice this
                    ' method never assigns it, so the seller block stays Nothing in the returned
                    ' object.
                    .CedentePrestatore = New FattElettrScambio.CedentePrestatoreType
                    .CedentePrestatore.DatiAnagrafici = New FattElettrScambio.DatiAnagraficiCedenteType
                    ' The VAT id is created only when CedPrestIdCodice is present, and the country
                    ' is read only inside that test, so a country without a code is dropped.
                    ' CodiceFiscale below is independent and can appear with or without the VAT
                    ' id.
                    If Not IsStringaNulla(dtrCedentePrestatore, "CedPrestIdCodice") Then
                        .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType
                        .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice = NTSCStr(dtrCedentePrestatore("CedPrestIdCodice"))
                        If Not IsStringaNulla(dtrCedentePrestatore, "CedPrestIdPaese") Then
                            .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese = NTSCStr(dtrCedentePrestatore("CedPrestIdPaese"))
                        End If
                    End If
                    If Not IsStringaNulla(dtrCedentePrestatore, "CedPrestCodiceFiscale") Then
                        .CedentePrestatore.DatiAnagrafici.CodiceFiscale = NTSCStr(dtrCedentePrestatore("CedPrestCodiceFiscale"))
                    End If
                    'Struttura le anagrafica. 
                    .CedentePrestatore.DatiAnagrafici.Anagrafica = New FattElettrScambio.AnagraficaType

                    If Not IsStringaNulla(dtrCedentePrestatore, "CedPrestDenominazione") Then
                        ' Items and ItemsElementName are parallel arrays for the XML choice
                        ' element. They must have the same length and matching indexes, or the
                        ' serializer cannot tell which element each string is.
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Items = New String(0) {}
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(0) {}
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Denominazione
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(dtrCedentePrestatore("CedPrestDenominazione"))
                    ElseIf Not IsStringaNulla(dtrCedentePrestatore, "CedPrestNome") Or Not IsStringaNulla(dtrCedentePrestatore, "CedPrestCognome") Then
                        ' The Or means one present part is enough. Both slots are still created,
                        ' in the fixed order Nome then Cognome, so a missing part is written as
                        ' whatever NTSCStr returns for that column. With neither a denomination
                        ' nor a name part, Items stays Nothing.
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Items = New String(1) {}
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(1) {}
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Nome
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(dtrCedentePrestatore("CedPrestNome"))
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName(1) = FattElettrScambio.ItemsChoiceType.Cognome
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Items(1) = NTSCStr(dtrCedentePrestatore("CedPrestCognome"))
                    End If

                    ' Titolo and CodEORI are added to the same Anagrafica object whichever name
                    ' branch ran, including when no branch ran and Items is Nothing.
                    If Not IsStringaNulla(dtrCedentePrestatore, "CedPrestTitolo") Then
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Titolo = NTSCStr(dtrCedentePrestatore("CedPrestTitolo"))
                    End If
                    If Not IsStringaNulla(dtrCedentePrestatore, "CedPresCodEORI") Then
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.CodEORI = NTSCStr(dtrCedentePrestatore("CedPresCodEORI"))
                    End If
                    ' oRegime is only an out target for the converter. It is read only when the
                    ' conversion returns True, so its unset value is never copied into the
                    ' invoice.
                    Dim oRegime As FattElettrScambio.RegimeFiscaleType
                    ' RegimeFiscale is set only when the text converts to a known enum value.
                    ' Otherwise the field keeps its default.
                    If ConvertStringToFormatoRegimeFiscaleType(NTSCStr(dtrCedentePrestatore("RegimeFiscale")), oRegime) Then
                        .CedentePrestatore.DatiAnagrafici.RegimeFiscale = oRegime
                    End If

                    ' Sede is always created on this path. When every address column is null, it
                    ' has no parts.
                    .CedentePrestatore.Sede = New FattElettrScambio.IndirizzoType
                    If Not IsStringaNulla(dtrCedentePrestatore, "SedeIndirizzo") Then
                        .CedentePrestatore.Sede.Indirizzo = NTSCStr(dtrCedentePrestatore("SedeIndirizzo"))
                    End If
                    If Not IsStringaNulla(dtrCedentePrestatore, "SedeNumeroCivico") Then
                        .CedentePrestatore.Sede.NumeroCivico = NTSCStr(dtrCedentePrestatore("SedeNumeroCivico"))
                    End If
                    If Not IsStringaNulla(dtrCedentePrestatore, "SedeCAP") Then
                        .CedentePrestatore.Sede.CAP = NTSCStr(dtrCedentePrestatore("SedeCAP"))
                    End If
                    If Not IsStringaNulla(dtrCedentePrestatore, "SedeComune") Then
                        .CedentePrestatore.Sede.Comune = NTSCStr(dtrCedentePrestatore("SedeComune"))
                    End If
                    If Not IsStringaNulla(dtrCedentePrestatore, "SedeProvincia") Then
                        .CedentePrestatore.Sede.Provincia = NTSCStr(dtrCedentePrestatore("SedeProvincia"))
                    End If
                    If Not IsStringaNulla(dtrCedentePrestatore, "SedeNazione") Then
                        .CedentePrestatore.Sede.Nazione = NTSCStr(dtrCedentePrestatore("SedeNazione"))
                    End If

                    ' Only self-billing adds the third-party issuer. It also fixes
                    ' SoggettoEmittente to CC with its Specified flag, so the serializer writes
                    ' it.
                    If bIsSubFornitura Then
                        ' The third-party block reads TerzoInt columns from the same seller row,
                        ' so those columns must exist in dtrCedentePrestatore whenever the
                        ' self-billing flag is set.
                        .TerzoIntermediarioOSoggettoEmittente = New FattElettrScambio.TerzoIntermediarioSoggettoEmittenteType
                        .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici = New FattElettrScambio.DatiAnagraficiTerzoIntermediarioType
                        ' Only TerzoIntIdCodice gates the fiscal id. TerzoIntIdPaese is copied
                        ' without its own check.
                        If Not IsStringaNulla(dtrCedentePrestatore, "TerzoIntIdCodice") Then
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = NTSCStr(dtrCedentePrestatore("TerzoIntIdPaese"))
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = NTSCStr(dtrCedentePrestatore("TerzoIntIdCodice"))
                        End If
                        If Not IsStringaNulla(dtrCedentePrestatore, "TerzoIntCodiceFiscale") Then
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale = NTSCStr(dtrCedentePrestatore("TerzoIntCodiceFiscale"))
                        End If
                        If Not IsStringaNulla(dtrCedentePrestatore, "TerzoIntDenominazione") Then
                            ' The third party gets an Anagrafica only from TerzoIntDenominazione.
                            ' There is no Nome and Cognome branch here, so without a denomination
                            ' Anagrafica stays Nothing.
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica = New FattElettrScambio.AnagraficaType
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Items = New String(0) {}
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(0) {}
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Denominazione
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(dtrCedentePrestatore("TerzoIntDenominazione"))
                        End If
                        ' Without SoggettoEmittenteSpecified the enum value is not serialized,
                        ' even though it is assigned.
                        .SoggettoEmittenteSpecified = True
                        .SoggettoEmittente = FattElettrScambio.SoggettoEmittenteType.CC
                    End If

                End If

                ' RiferimentoAmministrazione in the header is taken from the customer row even
                ' though the seller data comes from dtrCedentePrestatore.
                If Not IsStringaNulla(dtRowCliente, "RiferimentoAmministrazione") Then .RiferimentoAmministrazione = NTSCStr(dtRowCliente("RiferimentoAmministrazione"))

                ' The fiscal representative is built only from RapFiscIdPaese. RapFiscIdCodice is
                ' copied without a check of its own.
                If Not IsStringaNulla(dtrCedentePrestatore, "RapFiscIdPaese") Then
                    'Struttura il rappresentante fiscale 
                    .RappresentanteFiscale = New FattElettrScambio.RappresentanteFiscaleType
                    ' This fiscal representative is read from dtrCedentePrestatore regardless of
                    ' the two flags, so it can be added to an ordinary invoice that has no seller
                    ' block. Anagrafica is created before either name branch is tested. It stays
                    ' empty when neither a denomination nor a name part is present.
                    .RappresentanteFiscale.DatiAnagrafici = New FattElettrScambio.DatiAnagraficiRappresentanteType
                    .RappresentanteFiscale.DatiAnagrafici.Anagrafica = New FattElettrScambio.AnagraficaType
                    .RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType
                    .RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdPaese = NTSCStr(dtrCedentePrestatore("RapFiscIdPaese"))
                    .RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdCodice = NTSCStr(dtrCedentePrestatore("RapFiscIdCodice"))
                    If Not IsStringaNulla(dtrCedentePrestatore, "RapFiscDenominazione") Then
                        .RappresentanteFiscale.DatiAnagrafici.Anagrafica.Items = New String(0) {}
                        .RappresentanteFiscale.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(0) {}
                        .RappresentanteFiscale.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Denominazione
                        .RappresentanteFiscale.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(dtrCedentePrestatore("RapFiscDenominazione"))
                    ElseIf Not IsStringaNulla(dtrCedentePrestatore, "RapFiscNome") Or Not IsStringaNulla(dtrCedentePrestatore, "RapFiscCognome") Then
                        .RappresentanteFiscale.DatiAnagrafici.Anagrafica.Items = New String(1) {}
                        .RappresentanteFiscale.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(1) {}
                        .RappresentanteFiscale.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Nome
                        .RappresentanteFiscale.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(dtrCedentePrestatore("RapFiscNome"))
                        .RappresentanteFiscale.DatiAnagrafici.Anagrafica.ItemsElementName(1) = FattElettrScambio.ItemsChoiceType.Cognome
                        .RappresentanteFiscale.DatiAnagrafici.Anagrafica.Items(1) = NTSCStr(dtrCedentePrestatore("RapFiscCognome"))
                    End If
                End If
                '-------------------------
                '-------------------------
                'Cessionario committente 
                '-------------------------
                .CessionarioCommittente = New FattElettrScambio.CessionarioCommittenteType
                ' Unlike the seller block, the customer block is always built, and every column it
                ' reads comes from dtRowCliente.
                .CessionarioCommittente.DatiAnagrafici = New FattElettrScambio.DatiAnagraficiCessionarioType
                '------------------------------------------------------------
                ' Verifico che il cliente abbia uno Stato di partita iva. 
                '------------------------------------------------------------
                If Not IsStringaNulla(dtRowCliente, "ClienteStatoPartitaIva") And Not IsStringaNulla(dtRowCliente, "ClienteNumeroPartitaIva") Then

                    ' The VAT id is set only when both country and number are present and neither
                    ' is only spaces. The outer And evaluates both IsStringaNulla calls without
                    ' short-circuiting. Only the tests trim, so the values written here keep any
                    ' surrounding spaces.
                    If NTSCStr(dtRowCliente("ClienteStatoPartitaIva")).Trim <> "" And NTSCStr(dtRowCliente("ClienteNumeroPartitaIva")).Trim <> "" Then
                        .CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType
                        .CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = NTSCStr(dtRowCliente("ClienteStatoPartitaIva"))
                        .CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = NTSCStr(dtRowCliente("ClienteNumeroPartitaIva"))
                    End If
                End If
                If Not IsStringaNulla(dtRowCliente, "ClienteCodiceFiscale") Then
                    ' A tax code made only of spaces is skipped, but the value written is not
                    ' trimmed.
                    If NTSCStr(dtRowCliente("ClienteCodiceFiscale")).Trim <> "" Then
                        .CessionarioCommittente.DatiAnagrafici.CodiceFiscale = NTSCStr(dtRowCliente("ClienteCodiceFiscale"))
                    End If

                End If
                'Struttura l'anagrafica . 

                .CessionarioCommittente.DatiAnagrafici.Anagrafica = New FattElettrScambio.AnagraficaType

                ' A denomination takes precedence. When ClienteDenominazione is present, the name
                ' parts are ignored even if they are filled. The two shapes match the seller
                ' block: one Denominazione item, or a Nome and Cognome pair.
                If Not IsStringaNulla(dtRowCliente, "ClienteDenominazione") Then
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Items = New String(0) {}
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(0) {}
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Denominazione
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(dtRowCliente("ClienteDenominazione"))
                ElseIf Not IsStringaNulla(dtRowCliente, "ClienteNome") Or Not IsStringaNulla(dtRowCliente, "ClienteCognome") Then
                    ' As for the seller, one present part is enough, and both slots are filled in
                    ' the fixed order Nome, Cognome.
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Items = New String(1) {}
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(1) {}
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Nome
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(dtRowCliente("ClienteNome"))
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(1) = FattElettrScambio.ItemsChoiceType.Cognome
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(1) = NTSCStr(dtRowCliente("ClienteCognome"))
                End If

                If Not IsStringaNulla(dtRowCliente, "ClienteTitolo") Then
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Titolo = NTSCStr(dtRowCliente("ClienteTitolo"))
                End If
                If Not IsStringaNulla(dtRowCliente, "ClienteCodEORI") Then
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.CodEORI = NTSCStr(dtRowCliente("ClienteCodEORI"))
                End If


                ' Sede is always created for the customer, so the address element exists even when
                ' every address column is null.
                .CessionarioCommittente.Sede = New FattElettrScambio.IndirizzoType
                If Not IsStringaNulla(dtRowCliente, "SedeIndirizzo") Then
                    .CessionarioCommittente.Sede.Indirizzo = NTSCStr(dtRowCliente("SedeIndirizzo"))
                End If
                If Not IsStringaNulla(dtRowCliente, "SedeNumeroCivico") Then
                    .CessionarioCommittente.Sede.NumeroCivico = NTSCStr(dtRowCliente("SedeNumeroCivico"))
                End If
                ' CAP, Comune and Nazione are copied without a null check, unlike the optional
                ' address parts around them.
                .CessionarioCommittente.Sede.CAP = NTSCStr(dtRowCliente("SedeCap"))
                .CessionarioCommittente.Sede.Comune = NTSCStr(dtRowCliente("SedeComune"))
                If Not IsStringaNulla(dtRowCliente, "SedeProvincia") Then
                    .CessionarioCommittente.Sede.Provincia = NTSCStr(dtRowCliente("SedeProvincia"))
                End If
                .CessionarioCommittente.Sede.Nazione = NTSCStr(dtRowCliente("SedeNazione"))

                'Stabile organizzazione
                If Not IsStringaNulla(dtRowCliente, "StabOrgIndirizzo") Then
                    ' Only StabOrgIndirizzo opens the permanent establishment block. Once it is
                    ' open, CAP, Comune and Nazione are copied without checks of their own. Only
                    ' the house number and province are optional.
                    .CessionarioCommittente.StabileOrganizzazione = New FattElettrScambio.IndirizzoType
                    .CessionarioCommittente.StabileOrganizzazione.Indirizzo = NTSCStr(dtRowCliente("StabOrgIndirizzo"))
                    If Not IsStringaNulla(dtRowCliente, "StabOrgNumeroCivico") Then
                        .CessionarioCommittente.StabileOrganizzazione.NumeroCivico = NTSCStr(dtRowCliente("StabOrgNumeroCivico"))
                    End If
                    .CessionarioCommittente.StabileOrganizzazione.CAP = NTSCStr(dtRowCliente("StabOrgCAP"))
                    .CessionarioCommittente.StabileOrganizzazione.Comune = NTSCStr(dtRowCliente("StabOrgComune"))
                    If Not IsStringaNulla(dtRowCliente, "StabOrgProvincia") Then
                        .CessionarioCommittente.StabileOrganizzazione.Provincia = NTSCStr(dtRowCliente("StabOrgProvincia"))
                    End If
                    .CessionarioCommittente.StabileOrganizzazione.Nazione = NTSCStr(dtRowCliente("StabOrgNazione"))
                End If

                'Rappresentante Fiscale
                If Not IsStringaNulla(dtRowCliente, "RapprFiscStatoPartitaIVA") Then
                    ' The customer's representative stores its names directly on
                    ' RappresentanteFiscale, not under an Anagrafica, and uses ItemsChoiceType1
                    ' rather than ItemsChoiceType. Its Items and ItemsElementName arrays must
                    ' still match in length and order. The block opens on the country alone and
                    ' copies the number without a check.
                    .CessionarioCommittente.RappresentanteFiscale = New FattElettrScambio.RappresentanteFiscaleCessionarioType
                    .CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType
                    .CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdPaese = NTSCStr(dtRowCliente("RapprFiscStatoPartitaIVA"))
                    .CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdCodice = NTSCStr(dtRowCliente("RapprFiscNumeroPartitaIva"))
                    If Not IsStringaNulla(dtRowCliente, "RapprFiscDenominazione") Then
                        .CessionarioCommittente.RappresentanteFiscale.Items = New String(0) {}
                        .CessionarioCommittente.RappresentanteFiscale.ItemsElementName = New FattElettrScambio.ItemsChoiceType1(0) {}
                        .CessionarioCommittente.RappresentanteFiscale.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType1.Denominazione
                        .CessionarioCommittente.RappresentanteFiscale.Items(0) = NTSCStr(dtRowCliente("RapprFiscDenominazione"))
                    ElseIf Not IsStringaNulla(dtRowCliente, "RapprFiscNome") Or Not IsStringaNulla(dtRowCliente, "RapprFiscCognome") Then
                        .CessionarioCommittente.RappresentanteFiscale.Items = New String(1) {}
                        .CessionarioCommittente.RappresentanteFiscale.ItemsElementName = New FattElettrScambio.ItemsChoiceType1(1) {}
                        .CessionarioCommittente.RappresentanteFiscale.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType1.Nome
                        .CessionarioCommittente.RappresentanteFiscale.Items(0) = NTSCStr(dtRowCliente("RapprFiscNome"))
                        .CessionarioCommittente.RappresentanteFiscale.ItemsElementName(1) = FattElettrScambio.ItemsChoiceType1.Cognome
                        .CessionarioCommittente.RappresentanteFiscale.Items(1) = NTSCStr(dtRowCliente("RapprFiscCognome"))
                    End If
                End If

            End With

            'Eseguo la creazione del body della fattura. Di solito la fattura ha un solo body, in alcuni cfasi però ci possono essere body multipli. 
            oFattura.FatturaElettronicaBody = New FattElettrScambio.FatturaElettronicaBodyType(0) {}
            ' oBody is immediately replaced by a fresh instance on the next lines. Nothing is in
            ' FatturaElettronicaBody(0) until oBody is written back after the With block.
            Dim oBody As FattElettrScambio.FatturaElettronicaBodyType = oFattura.FatturaElettronicaBody(0)
            ' bIsRecuperoIva is set while the document data is filled. It is read much later in
            ' the line loop, where it decides whether line Imposta is written.
            Dim bIsRecuperoIva As Boolean = False
            oBody = New FattElettrScambio.FatturaElettronicaBodyType
            With oBody
                ' DatiGenerali and DatiGeneraliDocumento are always created. TipoDocumento,
                ' Divisa, Data and Numero are written on every run.
                .DatiGenerali = New FattElettrScambio.DatiGeneraliType
                .DatiGenerali.DatiGeneraliDocumento = New FattElettrScambio.DatiGeneraliDocumentoType()
                ' TipoDocumento is copied as read, while the recovery test below compares a
                ' trimmed, lowercased copy. For example, " TD07" with a leading space still counts
                ' as recovery but is written with its space.
                .DatiGenerali.DatiGeneraliDocumento.TipoDocumento = NTSCStr(dtRowCliente("TipoDocumento"))
                ' Only TD07, TD08 and TD09 set bIsRecuperoIva. The comparison ignores case but
                ' trims only the row value. This flag alone decides whether line-level Imposta is
                ' emitted further down.
                If NTSCStr(dtRowCliente("TipoDocumento")).ToLower.Trim = "TD07".ToLower Or NTSCStr(dtRowCliente("TipoDocumento")).ToLower.Trim = "TD08".ToLower Or NTSCStr(dtRowCliente("TipoDocumento")).ToLower.Trim = "TD09".ToLower Then
                    bIsRecuperoIva = True
                End If
                .DatiGenerali.DatiGeneraliDocumento.Divisa = NTSCStr(dtRowCliente("Divisa"))
                ' Data has no null test and no Specified flag, so whatever NTSCDate returns for
                ' the column is always written.
                .DatiGenerali.DatiGeneraliDocumento.Data = NTSCDate(dtRowCliente("DataDocumento"))
                .DatiGenerali.DatiGeneraliDocumento.Numero = NTSCStr(dtRowCliente("NumeroDocumento"))
                'Aggiunto per gestire le ritenute . 
                If Not IsStringaNulla(dtRowCliente, "TipoRitenuta") And Not dtRowCliente.IsNull("ImportoRitenuta") And Not dtRowCliente.IsNull("AliquotaRitenuta") And Not IsStringaNulla(dtRowCliente, "CausalePagamento") Then
                    ' DatiRitenuta is built only when all four columns hold a value. And evaluates
                    ' every operand, so each column is read even after an earlier one proves null.
                    ' A zero ImportoRitenuta still qualifies, because the amounts are tested only
                    ' for null.
                    .DatiGenerali.DatiGeneraliDocumento.DatiRitenuta = New FattElettrScambio.DatiRitenutaType
                    .DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.TipoRitenuta = NTSCStr(dtRowCliente("TipoRitenuta"))
                    ' Amounts are rounded to 2 decimals through a string and back, for example
                    ' 12.3456 becomes 12.35.
                    .DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.ImportoRitenuta = NTSCDec(FormatNumber(NTSCDec(dtRowCliente("ImportoRitenuta")), DEC_2))
                    ' FormatNumber produces text in the current culture, which can include group
                    ' separators. The round trip therefore relies on NTSCDec reading that same
                    ' format back. Every decimal in this method follows this pattern.
                    .DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.AliquotaRitenuta = NTSCDec(FormatNumber(NTSCDec(dtRowCliente("AliquotaRitenuta")), DEC_2))
                    .DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.CausalePagamento = NTSCStr(dtRowCliente("CausalePagamento"))
                End If
                ' DatiBollo is created whenever ImportoBollo is not null, including when it is
                ' zero.
                If Not dtRowCliente.IsNull("ImportoBollo") Then
                    .DatiGenerali.DatiGeneraliDocumento.DatiBollo = New FattElettrScambio.DatiBolloType
                    .DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo = NTSCDec(FormatNumber(NTSCDec(dtRowCliente("ImportoBollo")), DEC_2))
                End If

                ' The fund array is created only when rows exist. With no rows,
                ' DatiCassaPrevidenziale stays Nothing rather than becoming an empty array. The
                ' same holds for each repeated block built from a table further down.
                If dtDatiCassaPrevidenziale.Rows.Count > 0 Then
                    ' Arrays are sized to the row count minus one because VB array bounds are
                    ' inclusive: 3 rows give New T(2), which holds indices 0 to 2.
                    .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale = New FattElettrScambio.DatiCassaPrevidenzialeType((dtDatiCassaPrevidenziale.Rows.Count - 1)) {}
                    For Ciclo = 0 To dtDatiCassaPrevidenziale.Rows.Count - 1
                        .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo) = New FattElettrScambio.DatiCassaPrevidenzialeType
                        .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo).TipoCassa = NTSCStr(dtDatiCassaPrevidenziale.Rows(Ciclo)("TipoCassa"))
                        ' TipoCassa, AlCassa, ImportoContributoCassa and AliquotaIVA are converted
                        ' without null tests, so they are written for every fund row.
                        .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo).AlCassa = NTSCDec(FormatNumber(NTSCDec(dtDatiCassaPrevidenziale.Rows(Ciclo)("AlCassa")), DEC_2))
                        .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo).ImportoContributoCassa = NTSCDec(FormatNumber(NTSCDec(dtDatiCassaPrevidenziale.Rows(Ciclo)("ImportoContributoCassa")), DEC_2))
                        If Not dtDatiCassaPrevidenziale.Rows(Ciclo).IsNull("ImponibileCassa") Then
                            .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo).ImponibileCassa = NTSCDec(FormatNumber(NTSCDec(dtDatiCassaPrevidenziale.Rows(Ciclo)("ImponibileCassa")), DEC_2))
                            ' ImponibileCassa is optional and is serialized only through
                            ' ImponibileCassaSpecified. A null value leaves both untouched.
                            .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo).ImponibileCassaSpecified = True
                        End If
                        .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo).AliquotaIVA = NTSCDec(FormatNumber(NTSCDec(dtDatiCassaPrevidenziale.Rows(Ciclo)("AliquotaIVA")), DEC_2))
                        ' Any non-null Ritenuta value, whatever its content, marks this fund entry
                        ' as subject to withholding.
                        If Not dtDatiCassaPrevidenziale.Rows(Ciclo).IsNull("Ritenuta") Then
                            .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo).Ritenuta = FattElettrScambio.RitenutaType.SI
                            .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo).RitenutaSpecified = True
                        End If
                        If Not dtDatiCassaPrevidenziale.Rows(Ciclo).IsNull("Natura") Then
                            ' Natura is tested with IsNull rather than IsStringaNulla, so an empty
                            ' but non-null value is still copied into the fund entry.
                            .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo).Natura = NTSCStr(dtDatiCassaPrevidenziale.Rows(Ciclo)("Natura"))
                        End If
                        If Not IsStringaNulla(dtDatiCassaPrevidenziale.Rows(Ciclo), "RiferimentoAmministrazione") Then
                            .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(Ciclo).RiferimentoAmministrazione = NTSCStr(dtDatiCassaPrevidenziale.Rows(Ciclo)("RiferimentoAmministrazione"))

                        End If
                    Next
                End If

                If dtScontiMaggiorazioni.Rows.Count > 0 Then
                    ' The document-level discounts become one entry per row, in table order.
                    .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione = New FattElettrScambio.ScontoMaggiorazioneType((dtScontiMaggiorazioni.Rows.Count - 1)) {}
                    For Ciclo = 0 To dtScontiMaggiorazioni.Rows.Count - 1
                        .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(Ciclo) = New FattElettrScambio.ScontoMaggiorazioneType
                        ' Only SC and MG are mapped. Any other Tipo leaves the enum at its default
                        ' value.
                        If NTSCStr(dtScontiMaggiorazioni.Rows(Ciclo)("Tipo")).ToUpper = "SC" Then
                            .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(Ciclo).Tipo = FattElettrScambio.TipoScontoMaggiorazioneType.SC
                        ElseIf NTSCStr(dtScontiMaggiorazioni.Rows(Ciclo)("Tipo")).ToUpper = "MG" Then
                            .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(Ciclo).Tipo = FattElettrScambio.TipoScontoMaggiorazioneType.MG
                        End If
                        ' Percentage and amount are optional and independent. Their Specified
                        ' flags decide whether each is serialized.
                        If Not dtScontiMaggiorazioni.Rows(Ciclo).IsNull("Percentuale") Then
                            .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(Ciclo).Percentuale = NTSCDec(FormatNumber(NTSCDec(dtScontiMaggiorazioni.Rows(Ciclo)("Percentuale")), DEC_2))
                            .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(Ciclo).PercentualeSpecified = True
                        End If
                        If Not dtScontiMaggiorazioni.Rows(Ciclo).IsNull("Importo") Then
                            .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(Ciclo).Importo = NTSCDec(FormatNumber(NTSCDec(dtScontiMaggiorazioni.Rows(Ciclo)("Importo")), DEC_2))
                            .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(Ciclo).ImportoSpecified = True
                        End If
                    Next
                End If

                ' Without ImportoTotaleDocumentoSpecified the total is not serialized, so a null
                ' total simply disappears from the document.
                If Not dtRowCliente.IsNull("ImportoTotaleDocumento") Then
                    ' A zero total is still written, because only null is tested. The value is
                    ' rounded to 2 decimals like the other document-level amounts.
                    .DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento = NTSCDec(FormatNumber(NTSCDec(dtRowCliente("ImportoTotaleDocumento")), DEC_2))
                    .DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified = True
                End If
                If Not dtRowCliente.IsNull("Arrotondamento") Then
                    ' Arrotondamento is written with 2 decimals when present. The code places no
                    ' sign restriction on it; only null suppresses it.
                    .DatiGenerali.DatiGeneraliDocumento.Arrotondamento = NTSCDec(FormatNumber(NTSCDec(dtRowCliente("Arrotondamento")), DEC_2))
                    .DatiGenerali.DatiGeneraliDocumento.ArrotondamentoSpecified = True
                End If

                Dim nCountCausali As Integer = 0
                ' dtCausali is checked for Nothing here, while the other tables are used directly
                ' after loading.
                If Not dtCausali Is Nothing AndAlso dtCausali.Rows.Count > 0 Then
                    ' The causali from the table fill the array from index 0, one entry per row,
                    ' before any text from the customer row is added.
                    .DatiGenerali.DatiGeneraliDocumento.Causale = New String(dtCausali.Rows.Count - 1) {}
                    For Ciclo = 0 To dtCausali.Rows.Count - 1
                        ' Each causale from the table is trimmed before storing.
                        .DatiGenerali.DatiGeneraliDocumento.Causale(Ciclo) = NTSCStr(dtCausali.Rows(Ciclo)("Causale")).Trim
                    Next
                    ' nCountCausali marks where appended causali start. It stays 0 when dtCausali
                    ' is Nothing or empty.
                    nCountCausali = .DatiGenerali.DatiGeneraliDocumento.Causale.Length
                End If
                If Not IsStringaNulla(dtRowCliente, "Causale") Then
                    ' Each part of the split is trimmed. Consecutive pipes produce empty strings
                    ' that are still stored as causali.
                    Dim vettCausali() As String = NTSCStr(dtRowCliente("Causale")).Split("|"c)
                    ' ReDim Preserve keeps the causali already loaded from dtCausali and appends
                    ' the pipe-separated parts of the Causale field. With 2 table rows and
                    ' "A|B|C", the array becomes 5 long and indices 2 to 4 receive A, B, C. When
                    ' dtCausali gave nothing, the array is Nothing and VB creates it here.
                    ReDim Preserve .DatiGenerali.DatiGeneraliDocumento.Causale(nCountCausali + (vettCausali.Length - 1))
                    ' Each split part is written at nCountCausali and the counter then advances,
                    ' so after the loop it equals the final array length. A value with no pipe
                    ' gives one part and adds a single causale.
                    For InCounter As Integer = 0 To vettCausali.Length - 1
                        .DatiGenerali.DatiGeneraliDocumento.Causale(nCountCausali) = NTSCStr(vettCausali(InCounter)).Trim
                        nCountCausali += 1
                    Next
                End If
                ' Art73 is emitted only for the exact value "SI", ignoring case.
                If NTSCStr(dtRowCliente("Art73")).ToUpper = "SI" Then
                    ' Any other text leaves Art73 unset and Art73Specified False, so the element
                    ' is not written.
                    .DatiGenerali.DatiGeneraliDocumento.Art73 = FattElettrScambio.Art73Type.SI
                    .DatiGenerali.DatiGeneraliDocumento.Art73Specified = True
                End If

                'Riferimenti degli ordini di acquisto. Verifico se ci sono dati
                If dtDatiOrdineAcquisto.Rows.Count > 0 Then
                    ' The order references are rebuilt from dtRigheOrdini, which GetRifOrdAcq
                    ' returns. dtDatiOrdineAcquisto only decides whether that lookup runs; none of
                    ' its own columns are read here.
                    Dim dtRigheOrdini As DataTable = Nothing
                    ' GetRifOrdAcq does not receive strErrore, so a False return here sets
                    ' strErrore to a message of its own.
                    If Not oCldCofe.GetRifOrdAcq(idBusiness, dtRigheOrdini) Then
                        ' This fixed message replaces whatever strErrore held. No order entry has
                        ' been made yet at this point.
                        strErrore = "Errore nel recupero dei riferimenti agli ordini di acquisto"
                        Return False
                    End If
                    'Ciclo dei dati Ordine . 
                    IdDatiOrdineAcquisto = -1

                    ' The counters are reset right before the loop, so the grouping always starts
                    ' with no open entry and previous-key values of -1.
                    ContatoreRigaOrdine = 0
                    ContatoreNumLinea = 0
                    IdDatiDdtDettaglio = -1
                    idDdtDett = 0
                    ' The array starts with one slot so that index ContatoreRigaOrdine - 1 exists
                    ' for the first group. Each later group grows it by exactly one through ReDim
                    ' Preserve.
                    ReDim .DatiGenerali.DatiOrdineAcquisto(0)
                    ' When GetRifOrdAcq returns no rows, the loop never runs. DatiOrdineAcquisto
                    ' then keeps the single slot made by the ReDim above, and that slot holds
                    ' Nothing.
                    For Ciclo = 0 To dtRigheOrdini.Rows.Count - 1
                        dtrDatiOrdine = dtRigheOrdini.Rows(Ciclo)
                        ' Both ids are converted with NTSCInt and compared as integers with the
                        ' previous row's values.
                        Dim nIdDatiOrdine As Integer = NTSCInt(dtrDatiOrdine("Id_DatiOrdineAcquisto"))
                        idDdtDett = NTSCInt(dtrDatiOrdine("ID_DatiDDT_Dett"))
                        ' A new DatiOrdineAcquisto entry opens whenever the order id or the DDT
                        ' detail id differs from the previous row. Consecutive rows sharing both
                        ' ids add line references to the same entry. The grouping therefore relies
                        ' on GetRifOrdAcq returning rows sorted by these two keys. For example,
                        ' rows (1,10), (1,10), (2,10) give two entries: the first with two line
                        ' references, the second with one.
                        If nIdDatiOrdine <> IdDatiOrdineAcquisto Or idDdtDett <> IdDatiDdtDettaglio Then
                            ' Opening an entry grows the array by one with ReDim Preserve, keeping
                            ' the earlier entries. On the first group, ContatoreRigaOrdine becomes
                            ' 1, and the ReDim to index 0 keeps the one slot made before the loop.
                            ContatoreRigaOrdine = ContatoreRigaOrdine + 1
                            ReDim Preserve .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1)
                            .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1) = New FattElettrScambio.DatiDocumentiCorrelatiType
                            ' IdDocumento, Data, NumItem and the codes come only from the first
                            ' row of each group. Later rows in the same group contribute just
                            ' their line reference.
                            .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1).IdDocumento = NTSCStr(dtrDatiOrdine("IdDocumento"))
                            ' Data is written with DataSpecified only when present, so a null date
                            ' is simply absent from the entry.
                            If Not dtrDatiOrdine.IsNull("Data") Then
                                .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1).Data = NTSCDate(dtrDatiOrdine("Data"))
                                .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1).DataSpecified = True
                            End If
                            If Not IsStringaNulla(dtrDatiOrdine, "NumItem") Then
                                .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1).NumItem = NTSCStr(dtrDatiOrdine("NumItem"))
                            End If
                            If Not IsStringaNulla(dtrDatiOrdine, "CodiceCommessaConvenzione") Then
                                .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1).CodiceCommessaConvenzione = NTSCStr(dtrDatiOrdine("CodiceCommessaConvenzione"))
                            End If
                            If Not IsStringaNulla(dtrDatiOrdine, "CodiceCUP") Then
                                .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1).CodiceCUP = NTSCStr(dtrDatiOrdine("CodiceCUP"))
                            End If
                            If Not IsStringaNulla(dtrDatiOrdine, "CodiceCIG") Then
                                .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1).CodiceCIG = NTSCStr(dtrDatiOrdine("CodiceCIG"))
                            End If
                            ' The line counter restarts for each new order entry, so every entry's
                            ' RiferimentoNumeroLinea array counts from zero.
                            ContatoreNumLinea = 0
                        End If
                        ' Tracing the example above: row one opens entry 0 and writes line index
                        ' 0, and row two adds line index 1 to the same entry. Row three opens
                        ' entry 1 with the counter reset, so it writes line index 0 again.
                        ContatoreNumLinea = ContatoreNumLinea + 1
                        ' The reference array grows by one for every row, even when the row's
                        ' RiferimentoNumeroLinea is empty. In that case the slot stays Nothing,
                        ' and array length always equals the number of rows in the group.
                        ReDim Preserve .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1).RiferimentoNumeroLinea(ContatoreNumLinea - 1)
                        If Not IsStringaNulla(dtrDatiOrdine, "RiferimentoNumeroLinea") Then
                            .DatiGenerali.DatiOrdineAcquisto(ContatoreRigaOrdine - 1).RiferimentoNumeroLinea(ContatoreNumLinea - 1) = NTSCStr(dtrDatiOrdine("RiferimentoNumeroLinea"))
                        End If
                        ' These two values must be stored after the row is processed, because the
                        ' comparison on the next row reads them as "previous row" keys.
                        IdDatiOrdineAcquisto = nIdDatiOrdine
                        IdDatiDdtDettaglio = idDdtDett
                    Next
                End If
                'Riferimenti Contratto
                If dtDatiContratto.Rows.Count > 0 Then
                    ' Contracts, conventions, receipts and linked invoices each map one table row
                    ' to one DatiDocumentiCorrelatiType entry, in table order.
                    .DatiGenerali.DatiContratto = New FattElettrScambio.DatiDocumentiCorrelatiType(dtDatiContratto.Rows.Count - 1) {}
                    For Ciclo = 0 To dtDatiContratto.Rows.Count - 1
                        .DatiGenerali.DatiContratto(Ciclo) = New FattElettrScambio.DatiDocumentiCorrelatiType
                        'Inserisce il ciclo affinch le due dovrebbero essere fusa le stesse parti . 
                        'Verrì inserito un ciclo per inserie i dati . 
                        If Not oCldCofe.GetRifNumLineaContr(idBusiness, NTSCInt(dtDatiContratto.Rows(Ciclo)("Id_DatiContratto")), dtRifLineeContratto, strErrore) Then
                            ' The lookup received strErrore, so its message is what the caller
                            ' sees. oBody is attached to the invoice only after the With block. On
                            ' this early exit, FatturaElettronicaBody therefore holds a single
                            ' Nothing slot while the header stays filled.
                            Return False
                        End If
                        ' When a contract has no line references, RiferimentoNumeroLinea stays
                        ' Nothing rather than becoming an empty array.
                        If dtRifLineeContratto.Rows.Count > 0 Then
                            ' The reference array has one slot per returned row. For example,
                            ' three rows give New String(2), with slots 0 to 2.
                            .DatiGenerali.DatiContratto(Ciclo).RiferimentoNumeroLinea = New String(dtRifLineeContratto.Rows.Count - 1) {}
                            For CicloDettaglio = 0 To dtRifLineeContratto.Rows.Count - 1
                                dtrDatiOrdine = dtRifLineeContratto.Rows(CicloDettaglio)
                                ' A null reference leaves its slot as Nothing while the array
                                ' keeps one slot per row.
                                If Not IsStringaNulla(dtrDatiOrdine, "RiferimentoNumeroLinea") Then
                                    .DatiGenerali.DatiContratto(Ciclo).RiferimentoNumeroLinea(CicloDettaglio) = NTSCStr(dtrDatiOrdine("RiferimentoNumeroLinea"))
                                End If
                            Next
                        End If
                        ' IdDocumento is copied with no null test, unlike NumItem and the codes
                        ' that follow.
                        .DatiGenerali.DatiContratto(Ciclo).IdDocumento = NTSCStr(dtDatiContratto.Rows(Ciclo)("IdDocumento"))
                        If Not dtDatiContratto.Rows(Ciclo).IsNull("Data") Then
                            .DatiGenerali.DatiContratto(Ciclo).Data = NTSCDate(dtDatiContratto.Rows(Ciclo)("Data"))
                            .DatiGenerali.DatiContratto(Ciclo).DataSpecified = True
                        End If
                        If Not IsStringaNulla(dtDatiContratto.Rows(Ciclo), "NumItem") Then
                            .DatiGenerali.DatiContratto(Ciclo).NumItem = NTSCStr(dtDatiContratto.Rows(Ciclo)("NumItem"))
                        End If
                        If Not IsStringaNulla(dtDatiContratto.Rows(Ciclo), "CodiceCommessaConvenzione") Then
                            .DatiGenerali.DatiContratto(Ciclo).CodiceCommessaConvenzione = NTSCStr(dtDatiContratto.Rows(Ciclo)("CodiceCommessaConvenzione"))
                        End If
                        If Not IsStringaNulla(dtDatiContratto.Rows(Ciclo), "CodiceCUP") Then
                            .DatiGenerali.DatiContratto(Ciclo).CodiceCUP = NTSCStr(dtDatiContratto.Rows(Ciclo)("CodiceCUP"))
                        End If
                        If Not IsStringaNulla(dtDatiContratto.Rows(Ciclo), "CodiceCIG") Then
                            .DatiGenerali.DatiContratto(Ciclo).CodiceCIG = NTSCStr(dtDatiContratto.Rows(Ciclo)("CodiceCIG"))
                        End If
                    Next
                End If

                'Riferimento convenzione.
                If dtDatiConvenzione.Rows.Count > 0 Then
                    ' The convention block repeats the contract block, keyed by Id_DatiConvenzione
                    ' instead of Id_DatiContratto.
                    .DatiGenerali.DatiConvenzione = New FattElettrScambio.DatiDocumentiCorrelatiType(dtDatiConvenzione.Rows.Count - 1) {}
                    For Ciclo = 0 To dtDatiConvenzione.Rows.Count - 1
                        .DatiGenerali.DatiConvenzione(Ciclo) = New FattElettrScambio.DatiDocumentiCorrelatiType
                        ' Convention line references follow the same per-row lookup as contracts.
                        ' A failure aborts with strErrore set by the lookup.
                        If Not oCldCofe.GetRifNumLineaConvenzione(idBusiness, NTSCInt(dtDatiConvenzione.Rows(Ciclo)("Id_DatiConvenzione")), dtRifLineeConvenzione, strErrore) Then
                            ' As with contracts, the lookup sets strErrore itself. The entries
                            ' built so far stay only in oBody, which is not yet in the invoice.
                            Return False
                        End If
                        If dtRifLineeConvenzione.Rows.Count > 0 Then
                            .DatiGenerali.DatiConvenzione(Ciclo).RiferimentoNumeroLinea = New String(dtRifLineeConvenzione.Rows.Count - 1) {}
                            For CicloDettaglio = 0 To dtRifLineeConvenzione.Rows.Count - 1
                                dtrDatiOrdine = dtRifLineeConvenzione.Rows(CicloDettaglio)
                                If Not IsStringaNulla(dtrDatiOrdine, "RiferimentoNumeroLinea") Then
                                    .DatiGenerali.DatiConvenzione(Ciclo).RiferimentoNumeroLinea(CicloDettaglio) = NTSCStr(dtrDatiOrdine("RiferimentoNumeroLinea"))
                                End If
                            Next
                        End If
                        .DatiGenerali.DatiConvenzione(Ciclo).IdDocumento = NTSCStr(dtDatiConvenzione.Rows(Ciclo)("IdDocumento"))
                        If Not dtDatiConvenzione.Rows(Ciclo).IsNull("Data") Then
                            .DatiGenerali.DatiConvenzione(Ciclo).Data = NTSCDate(dtDatiConvenzione.Rows(Ciclo)("Data"))
                            .DatiGenerali.DatiConvenzione(Ciclo).DataSpecified = True
                        End If
                        If Not IsStringaNulla(dtDatiConvenzione.Rows(Ciclo), "NumItem") Then
                            .DatiGenerali.DatiConvenzione(Ciclo).NumItem = NTSCStr(dtDatiConvenzione.Rows(Ciclo)("NumItem"))
                        End If
                        If Not IsStringaNulla(dtDatiConvenzione.Rows(Ciclo), "CodiceCommessaConvenzione") Then
                            .DatiGenerali.DatiConvenzione(Ciclo).CodiceCommessaConvenzione = NTSCStr(dtDatiConvenzione.Rows(Ciclo)("CodiceCommessaConvenzione"))
                        End If
                        If Not IsStringaNulla(dtDatiConvenzione.Rows(Ciclo), "CodiceCUP") Then
                            .DatiGenerali.DatiConvenzione(Ciclo).CodiceCUP = NTSCStr(dtDatiConvenzione.Rows(Ciclo)("CodiceCUP"))
                        End If
                        If Not IsStringaNulla(dtDatiConvenzione.Rows(Ciclo), "CodiceCIG") Then
                            .DatiGenerali.DatiConvenzione(Ciclo).CodiceCIG = NTSCStr(dtDatiConvenzione.Rows(Ciclo)("CodiceCIG"))
                        End If
                    Next
                End If

                If dtDatiRicezione.Rows.Count > 0 Then
                    ' Receipts follow the same shape, keyed by Id_DatiRicezione, with their line
                    ' references loaded per receipt row.
                    .DatiGenerali.DatiRicezione = New FattElettrScambio.DatiDocumentiCorrelatiType(dtDatiRicezione.Rows.Count - 1) {}
                    For Ciclo = 0 To dtDatiRicezione.Rows.Count - 1
                        .DatiGenerali.DatiRicezione(Ciclo) = New FattElettrScambio.DatiDocumentiCorrelatiType
                        'Inserisce il ciclo affinch le due dovrebbero essere fusa le stesse parti . 
                        'Verrì inserito un ciclo per inserie i dati . 

                        If Not oCldCofe.GetRifNumLineaRicezione(idBusiness, NTSCInt(dtDatiRicezione.Rows(Ciclo)("Id_DatiRicezione")), dtRifLineeRicezione, strErrore) Then
                            Return False
                        End If
                        'Riferimenti linee
                        If dtRifLineeRicezione.Rows.Count > 0 Then
                            .DatiGenerali.DatiRicezione(Ciclo).RiferimentoNumeroLinea = New String(dtRifLineeRicezione.Rows.Count - 1) {}
                            For CicloDettaglio = 0 To dtRifLineeRicezione.Rows.Count - 1
                                dtrDatiOrdine = dtRifLineeRicezione.Rows(CicloDettaglio)
                                If Not IsStringaNulla(dtrDatiOrdine, "RiferimentoNumeroLinea") Then
                                    .DatiGenerali.DatiRicezione(Ciclo).RiferimentoNumeroLinea(CicloDettaglio) = NTSCStr(dtrDatiOrdine("RiferimentoNumeroLinea"))
                                End If
                            Next
                        End If
                        ' As for contracts, IdDocumento is written for every receipt row without a
                        ' null test.
                        .DatiGenerali.DatiRicezione(Ciclo).IdDocumento = NTSCStr(dtDatiRicezione.Rows(Ciclo)("IdDocumento"))
                        If Not dtDatiRicezione.Rows(Ciclo).IsNull("Data") Then
                            .DatiGenerali.DatiRicezione(Ciclo).Data = NTSCDate(dtDatiRicezione.Rows(Ciclo)("Data"))
                            .DatiGenerali.DatiRicezione(Ciclo).DataSpecified = True
                        End If
                        If Not IsStringaNulla(dtDatiRicezione.Rows(Ciclo), "NumItem") Then
                            .DatiGenerali.DatiRicezione(Ciclo).NumItem = NTSCStr(dtDatiRicezione.Rows(Ciclo)("NumItem"))
                        End If
                        If Not IsStringaNulla(dtDatiRicezione.Rows(Ciclo), "CodiceCommessaConvenzione") Then
                            .DatiGenerali.DatiRicezione(Ciclo).CodiceCommessaConvenzione = NTSCStr(dtDatiRicezione.Rows(Ciclo)("CodiceCommessaConvenzione"))
                        End If
                        If Not IsStringaNulla(dtDatiRicezione.Rows(Ciclo), "CodiceCUP") Then
                            .DatiGenerali.DatiRicezione(Ciclo).CodiceCUP = NTSCStr(dtDatiRicezione.Rows(Ciclo)("CodiceCUP"))
                        End If
                        If Not IsStringaNulla(dtDatiRicezione.Rows(Ciclo), "CodiceCIG") Then
                            .DatiGenerali.DatiRicezione(Ciclo).CodiceCIG = NTSCStr(dtDatiRicezione.Rows(Ciclo)("CodiceCIG"))
                        End If
                    Next
                End If
                '
                'Riferimento a fatture collegate
                If dtDatiFattureCollegate.Rows.Count > 0 Then
                    ' Linked invoices follow the same shape and add ElementiRettificati, which is
                    ' copied only when present.
                    .DatiGenerali.DatiFattureCollegate = New FattElettrScambio.DatiDocumentiCorrelatiType(dtDatiFattureCollegate.Rows.Count - 1) {}
                    For Ciclo = 0 To dtDatiFattureCollegate.Rows.Count - 1
                        .DatiGenerali.DatiFattureCollegate(Ciclo) = New FattElettrScambio.DatiDocumentiCorrelatiType
                        'il dubbio č che ci posto essere dei riferimenti . 
                        If Not oCldCofe.GetRifNumLineaFattColl(idBusiness, NTSCInt(dtDatiFattureCollegate.Rows(Ciclo)("Id_DatiFattureCollegate")), dtRifLineeFattColl, strErrore) Then
                            Return False
                        End If
                        'Riferimento a livelo di linea . 
                        If dtRifLineeFattColl.Rows.Count > 0 Then
                            .DatiGenerali.DatiFattureCollegate(Ciclo).RiferimentoNumeroLinea = New String(dtRifLineeFattColl.Rows.Count - 1) {}
                            For CicloDettaglio = 0 To dtRifLineeFattColl.Rows.Count - 1
                                dtrDatiOrdine = dtRifLineeFattColl.Rows(CicloDettaglio)
                                If Not IsStringaNulla(dtrDatiOrdine, "RiferimentoNumeroLinea") Then
                                    .DatiGenerali.DatiFattureCollegate(Ciclo).RiferimentoNumeroLinea(CicloDettaglio) = NTSCStr(dtrDatiOrdine("RiferimentoNumeroLinea"))
                                End If
                            Next
                        End If
                        .DatiGenerali.DatiFattureCollegate(Ciclo).IdDocumento = NTSCStr(dtDatiFattureCollegate.Rows(Ciclo)("IdDocumento"))
                        If Not dtDatiFattureCollegate.Rows(Ciclo).IsNull("Data") Then
                            .DatiGenerali.DatiFattureCollegate(Ciclo).Data = NTSCDate(dtDatiFattureCollegate.Rows(Ciclo)("Data"))
                            .DatiGenerali.DatiFattureCollegate(Ciclo).DataSpecified = True
                        End If
                        If Not IsStringaNulla(dtDatiFattureCollegate.Rows(Ciclo), "NumItem") Then
                            .DatiGenerali.DatiFattureCollegate(Ciclo).NumItem = NTSCStr(dtDatiFattureCollegate.Rows(Ciclo)("NumItem"))
                        End If
                        If Not IsStringaNulla(dtDatiFattureCollegate.Rows(Ciclo), "CodiceCommessaConvenzione") Then
                            .DatiGenerali.DatiFattureCollegate(Ciclo).CodiceCommessaConvenzione = NTSCStr(dtDatiFattureCollegate.Rows(Ciclo)("CodiceCommessaConvenzione"))
                        End If
                        If Not IsStringaNulla(dtDatiFattureCollegate.Rows(Ciclo), "CodiceCUP") Then
                            .DatiGenerali.DatiFattureCollegate(Ciclo).CodiceCUP = NTSCStr(dtDatiFattureCollegate.Rows(Ciclo)("CodiceCUP"))
                        End If
                        If Not IsStringaNulla(dtDatiFattureCollegate.Rows(Ciclo), "CodiceCIG") Then
                            .DatiGenerali.DatiFattureCollegate(Ciclo).CodiceCIG = NTSCStr(dtDatiFattureCollegate.Rows(Ciclo)("CodiceCIG"))
                        End If
                        'Aggiunto dato  Elementi rettificati . 
                        If Not IsStringaNulla(dtDatiFattureCollegate.Rows(Ciclo), "ElementiRettificati") Then
                            .DatiGenerali.DatiFattureCollegate(Ciclo).ElementiRettificati = NTSCStr(dtDatiFattureCollegate.Rows(Ciclo)("ElementiRettificati"))
                        End If

                    Next
                End If

                'Revisione Dati SAL. 
                '
                If dtDatiSAL.Rows.Count > 0 Then
                    ' Each progress-state entry carries only RiferimentoFase.
                    .DatiGenerali.DatiSAL = New FattElettrScambio.DatiSALType(dtDatiSAL.Rows.Count - 1) {}
                    ' There is one SAL entry per row, and RiferimentoFase is converted with no
                    ' null test.
                    For Ciclo = 0 To dtDatiSAL.Rows.Count - 1
                        .DatiGenerali.DatiSAL(Ciclo) = New FattElettrScambio.DatiSALType
                        .DatiGenerali.DatiSAL(Ciclo).RiferimentoFase = NTSCStr(dtDatiSAL.Rows(Ciclo)("RiferimentoFase"))
                    Next
                End If

                If dtDatiDDT.Rows.Count > 0 Then
                    ' ReDim without Preserve creates a fresh DDT array sized to the row count.
                    ReDim .DatiGenerali.DatiDDT(dtDatiDDT.Rows.Count - 1)
                    ' Each DDT entry carries its number and date, plus line references loaded
                    ' through GetDettaglioDdt and keyed by Id_DatiDdt.
                    For Ciclo = 0 To dtDatiDDT.Rows.Count - 1
                        .DatiGenerali.DatiDDT(Ciclo) = New FattElettrScambio.DatiDDTType
                        .DatiGenerali.DatiDDT(Ciclo).NumeroDDT = NTSCStr(dtDatiDDT.Rows(Ciclo)("NumeroDDT"))
                        ' DataDDT is copied without a null check, unlike the optional dates
                        ' elsewhere.
                        .DatiGenerali.DatiDDT(Ciclo).DataDDT = NTSCDate(dtDatiDDT.Rows(Ciclo)("DataDDT"))
                        'Verranno gestiti i dati, del dettaglio del DDT. 
                        If Not oCldCofe.GetDettaglioDdt(idBusiness, NTSCInt(dtDatiDDT.Rows(Ciclo)("Id_DatiDdt")), dtDettaglioDdt, strErrore) Then
                            ' A failed detail lookup ends the build with the lookup's message. The
                            ' DDT entries already filled are not attached to the invoice, because
                            ' oBody is not yet stored.
                            Return False
                        End If

                        If dtDettaglioDdt.Rows.Count > 0 Then
                            ' Each DDT gets one line-reference slot per detail row. Empty
                            ' references stay Nothing.
                            ReDim .DatiGenerali.DatiDDT(Ciclo).RiferimentoNumeroLinea(dtDettaglioDdt.Rows.Count - 1)
                            For CicloDettaglio = 0 To dtDettaglioDdt.Rows.Count - 1
                                dtrDatiOrdine = dtDettaglioDdt.Rows(CicloDettaglio)
                                If Not IsStringaNulla(dtrDatiOrdine, "RiferimentoNumeroLinea") Then
                                    .DatiGenerali.DatiDDT(Ciclo).RiferimentoNumeroLinea(CicloDettaglio) = NTSCStr(dtrDatiOrdine("RiferimentoNumeroLinea"))
                                End If
                            Next
                        End If
                    Next

                End If
                'Aggionro il Dati trasporto, di solito dovrebbe essere complesso. 
                If dtDatiTrasporto.Rows.Count > 0 Then
                    ' DatiTrasporto is a single object, not an array, so only one transport row
                    ' can be represented.
                    .DatiGenerali.DatiTrasporto = New FattElettrScambio.DatiTrasportoType
                    ' Only the first transport row is used. Any further rows are ignored.
                    dtrDatiOrdine = dtDatiTrasporto.Rows(0)
                    ', IdCodice in questo tag vengono passate come i dati dei vettori piuttosto č un rimando ai dati Cedente prestatore. Mi sembra strano e il travisamento. Verrą trattato nella gestione del dato di tipo vettore. 
                    If Not IsStringaNulla(dtrDatiOrdine, "IdPaese") And Not IsStringaNulla(dtrDatiOrdine, "IdCodice") Then
                        ' The carrier block needs both IdPaese and IdCodice. If either is missing,
                        ' the whole DatiAnagraficiVettore is left out, including denomination,
                        ' names, EORI and licence, even when those columns are filled.
                        .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore = New FattElettrScambio.DatiAnagraficiVettoreType
                        .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType
                        .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdCodice = NTSCStr(dtrDatiOrdine("IdCodice"))
                        .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdPaese = NTSCStr(dtrDatiOrdine("IdPaese"))
                        If Not IsStringaNulla(dtrDatiOrdine, "CodiceFiscale") Then
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.CodiceFiscale = NTSCStr(dtrDatiOrdine("CodiceFiscale"))
                        End If
                        'Inserimento del tag anagrafica . 
                        .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica = New FattElettrScambio.AnagraficaType
                        ' Carrier names follow the same precedence as the other parties: a
                        ' denomination wins; otherwise a Nome and Cognome pair is written when
                        ' either part is present.
                        If Not IsStringaNulla(dtrDatiOrdine, "Denominazione") Then
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items = New String(0) {}
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(0) {}
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Denominazione
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(0) = NTSCStr(dtrDatiOrdine("Denominazione"))
                        ElseIf Not IsStringaNulla(dtrDatiOrdine, "Nome") Or Not IsStringaNulla(dtrDatiOrdine, "Cognome") Then
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items = New String(1) {}
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(1) {}
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Nome
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(0) = NTSCStr(dtrDatiOrdine("Nome"))
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName(1) = FattElettrScambio.ItemsChoiceType.Cognome
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(1) = NTSCStr(dtrDatiOrdine("Cognome"))
                        End If

                        If Not IsStringaNulla(dtrDatiOrdine, "Titolo") Then
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Titolo = NTSCStr(dtrDatiOrdine("Titolo"))
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "CodEORI") Then
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.CodEORI = NTSCStr(dtrDatiOrdine("CodEORI"))
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "NumeroLicenzaGuida") Then
                            .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.NumeroLicenzaGuida = NTSCStr(dtrDatiOrdine("NumeroLicenzaGuida"))
                        End If
                    End If

                    ' The remaining transport fields are read from the same row independently of
                    ' the carrier block, so they are written even when no carrier data exists.
                    If Not IsStringaNulla(dtrDatiOrdine, "MezzoTrasporto") Then
                        .DatiGenerali.DatiTrasporto.MezzoTrasporto = NTSCStr(dtrDatiOrdine("MezzoTrasporto"))
                    End If
                    If Not IsStringaNulla(dtrDatiOrdine, "CausaleTrasporto") Then
                        .DatiGenerali.DatiTrasporto.CausaleTrasporto = NTSCStr(dtrDatiOrdine("CausaleTrasporto"))
                    End If
                    If Not dtrDatiOrdine.IsNull("NumeroColli") Then
                        ' NumeroColli is checked with IsNull rather than IsStringaNulla and is
                        ' written as text.
                        .DatiGenerali.DatiTrasporto.NumeroColli = NTSCStr(dtrDatiOrdine("NumeroColli"))
                    End If
                    If Not IsStringaNulla(dtrDatiOrdine, "Descrizione") Then
                        .DatiGenerali.DatiTrasporto.Descrizione = NTSCStr(dtrDatiOrdine("Descrizione"))
                    End If
                    If Not IsStringaNulla(dtrDatiOrdine, "UnitaMisuraPeso") Then
                        .DatiGenerali.DatiTrasporto.UnitaMisuraPeso = NTSCStr(dtrDatiOrdine("UnitaMisuraPeso"))
                    End If
                    ' Weights are rounded to 2 decimals and flagged Specified only when present.
                    If Not dtrDatiOrdine.IsNull("PesoLordo") Then
                        .DatiGenerali.DatiTrasporto.PesoLordo = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("PesoLordo")), DEC_2))
                        .DatiGenerali.DatiTrasporto.PesoLordoSpecified = True
                    End If
                    'PesoNetto
                    If Not dtrDatiOrdine.IsNull("PesoNetto") Then
                        .DatiGenerali.DatiTrasporto.PesoNetto = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("PesoNetto")), DEC_2))
                        .DatiGenerali.DatiTrasporto.PesoNettoSpecified = True
                    End If
                    ' The pickup and start dates are written only when present, each with its own
                    ' Specified flag.
                    If Not dtrDatiOrdine.IsNull("DataOraRitiro") Then
                        .DatiGenerali.DatiTrasporto.DataOraRitiro = NTSCDate(dtrDatiOrdine("DataOraRitiro"))
                        .DatiGenerali.DatiTrasporto.DataOraRitiroSpecified = True
                    End If
                    If Not dtrDatiOrdine.IsNull("DataInizioTrasporto") Then
                        .DatiGenerali.DatiTrasporto.DataInizioTrasporto = NTSCDate(dtrDatiOrdine("DataInizioTrasporto"))
                        .DatiGenerali.DatiTrasporto.DataInizioTrasportoSpecified = True
                    End If
                    'TipoResa
                    If Not IsStringaNulla(dtrDatiOrdine, "TipoResa") Then
                        .DatiGenerali.DatiTrasporto.TipoResa = NTSCStr(dtrDatiOrdine("TipoResa"))
                    End If
                    'Indirizzo Resa
                    If Not IsStringaNulla(dtrDatiOrdine, "Indirizzo") Then
                        ' IndirizzoResa is opened only when the transport row has an Indirizzo.
                        ' Without it, the other delivery address columns are ignored.
                        .DatiGenerali.DatiTrasporto.IndirizzoResa = New FattElettrScambio.IndirizzoType
                        If Not IsStringaNulla(dtrDatiOrdine, "Indirizzo") Then
                            .DatiGenerali.DatiTrasporto.IndirizzoResa.Indirizzo = NTSCStr(dtrDatiOrdine("Indirizzo"))
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "NumeroCivico") Then
                            .DatiGenerali.DatiTrasporto.IndirizzoResa.NumeroCivico = NTSCStr(dtrDatiOrdine("NumeroCivico"))
                        End If
                        ' Cap is tested with IsNull, so an empty but non-null CAP is still copied.
                        If Not dtrDatiOrdine.IsNull("Cap") Then
                            .DatiGenerali.DatiTrasporto.IndirizzoResa.CAP = NTSCStr(dtrDatiOrdine("Cap"))
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "Comune") Then
                            .DatiGenerali.DatiTrasporto.IndirizzoResa.Comune = NTSCStr(dtrDatiOrdine("Comune"))
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "Provincia") Then
                            .DatiGenerali.DatiTrasporto.IndirizzoResa.Provincia = NTSCStr(dtrDatiOrdine("Provincia"))
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "Nazione") Then
                            .DatiGenerali.DatiTrasporto.IndirizzoResa.Nazione = NTSCStr(dtrDatiOrdine("Nazione"))
                        End If
                    End If
                    'DataOraConsegna
                    If Not dtrDatiOrdine.IsNull("DataOraConsegna") Then
                        ' DataOraConsegna depends only on its own column, so it is written whether
                        ' or not the delivery address was built.
                        .DatiGenerali.DatiTrasporto.DataOraConsegna = NTSCDate(dtrDatiOrdine("DataOraConsegna"))
                        .DatiGenerali.DatiTrasporto.DataOraConsegnaSpecified = True
                    End If

                End If

                'Verifica i dati della fattura principale . 
                If Not IsStringaNulla(dtRowCliente, "NumeroFatturaPrincipale") Then
                    ' NumeroFatturaPrincipale opens the main-invoice block. DataFatturaPrincipale
                    ' is assigned only when non-null and has no Specified flag, so a null date
                    ' leaves the field at its type default.
                    .DatiGenerali.FatturaPrincipale = New FattElettrScambio.FatturaPrincipaleType
                    If Not IsStringaNulla(dtRowCliente, "NumeroFatturaPrincipale") Then
                        .DatiGenerali.FatturaPrincipale.NumeroFatturaPrincipale = NTSCStr(dtRowCliente("NumeroFatturaPrincipale"))
                    End If
                    If Not dtRowCliente.IsNull("DataFatturaPrincipale") Then
                        .DatiGenerali.FatturaPrincipale.DataFatturaPrincipale = NTSCDate(dtRowCliente("DataFatturaPrincipale"))
                    End If
                End If

                ' DatiBeniServizi is always created, even with no lines, so the body always has
                ' this element. The line and summary arrays inside it stay Nothing when their
                ' tables are empty.
                .DatiBeniServizi = New FattElettrScambio.DatiBeniServiziType
                ' Every line triggers separate lookups for article codes, discounts and other
                ' management data. A failure in any of them aborts the whole build.
                If dtDettaglioLinee.Rows.Count > 0 Then
                    ' One DettaglioLinee entry is made per row of dtDettaglioLinee, and the table
                    ' order becomes the order of the lines in the invoice.
                    .DatiBeniServizi.DettaglioLinee = New FattElettrScambio.DettaglioLineeType((dtDettaglioLinee.Rows.Count - 1)) {}
                    For Ciclo = 0 To dtDettaglioLinee.Rows.Count - 1
                        dtrDatiOrdine = dtDettaglioLinee.Rows(Ciclo)
                        .DatiBeniServizi.DettaglioLinee(Ciclo) = New FattElettrScambio.DettaglioLineeType
                        ' NumeroLinea is copied as text from the row. The line references in
                        ' orders, contracts and DDTs point at these values.
                        If Not IsStringaNulla(dtrDatiOrdine, "NumeroLinea") Then
                            ' A null NumeroLinea leaves the field unset. Nothing here checks that
                            ' the numbers are unique or sequential.
                            .DatiBeniServizi.DettaglioLinee(Ciclo).NumeroLinea = NTSCStr(dtrDatiOrdine("NumeroLinea"))
                        End If
                        'Aggiunto per la mail dell'11 aprile 2018
                        If Not IsStringaNulla(dtrDatiOrdine, "TipoCessionePrestazione") Then
                            ' Only SC, AB, AC and the value of TIPOLOGIA_CLIENTE_PRIVATO_COD are
                            ' mapped. The row value is uppercased, while the constant is compared
                            ' as it stands. Any other value leaves
                            ' TipoCessionePrestazioneSpecified False, so the element is not
                            ' written.
                            If NTSCStr(dtrDatiOrdine("TipoCessionePrestazione")).ToUpper = "SC" Then
                                .DatiBeniServizi.DettaglioLinee(Ciclo).TipoCessionePrestazione = FattElettrScambio.TipoCessionePrestazioneType.SC
                                .DatiBeniServizi.DettaglioLinee(Ciclo).TipoCessionePrestazioneSpecified = True
                            ElseIf NTSCStr(dtrDatiOrdine("TipoCessionePrestazione")).ToUpper = TIPOLOGIA_CLIENTE_PRIVATO_COD Then
                                .DatiBeniServizi.DettaglioLinee(Ciclo).TipoCessionePrestazione = FattElettrScambio.TipoCessionePrestazioneType.PR
                                .DatiBeniServizi.DettaglioLinee(Ciclo).TipoCessionePrestazioneSpecified = True
                            ElseIf NTSCStr(dtrDatiOrdine("TipoCessionePrestazione")).ToUpper = "AB" Then
                                .DatiBeniServizi.DettaglioLinee(Ciclo).TipoCessionePrestazione = FattElettrScambio.TipoCessionePrestazioneType.AB
                                .DatiBeniServizi.DettaglioLinee(Ciclo).TipoCessionePrestazioneSpecified = True
                            ElseIf NTSCStr(dtrDatiOrdine("TipoCessionePrestazione")).ToUpper = "AC" Then
                                .DatiBeniServizi.DettaglioLinee(Ciclo).TipoCessionePrestazione = FattElettrScambio.TipoCessionePrestazioneType.AC
                                .DatiBeniServizi.DettaglioLinee(Ciclo).TipoCessionePrestazioneSpecified = True
                            End If


                        End If

                        'Carica Prescedura per recupero dei dati. 
                        If Not oCldCofe.GetCodiciArticolo(idBusiness, NTSCInt(dtrDatiOrdine("Id_DettaglioLinee")), dtCodiciArticolo, strErrore) Then
                            ' Article codes are loaded per line by Id_DettaglioLinee. The same
                            ' table variable is refilled on every line, and the code reads
                            ' Rows.Count right after a successful call. Each call therefore has to
                            ' replace the previous line's contents.
                            Return False
                        End If

                        If dtCodiciArticolo.Rows.Count > 0 Then
                            ' Each code row becomes one CodiceArticoloType, with CodiceTipo and
                            ' CodiceValore set independently. A row can thus produce an entry with
                            ' only one of the two.
                            .DatiBeniServizi.DettaglioLinee(Ciclo).CodiceArticolo = New FattElettrScambio.CodiceArticoloType(dtCodiciArticolo.Rows.Count - 1) {}
                            For CicloDettaglio = 0 To dtCodiciArticolo.Rows.Count - 1
                                dtrDettaglio = dtCodiciArticolo.Rows(CicloDettaglio)
                                .DatiBeniServizi.DettaglioLinee(Ciclo).CodiceArticolo(CicloDettaglio) = New FattElettrScambio.CodiceArticoloType
                                If Not IsStringaNulla(dtrDettaglio, "CodiceTipo") Then
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).CodiceArticolo(CicloDettaglio).CodiceTipo = NTSCStr(dtrDettaglio("CodiceTipo"))
                                End If
                                If Not IsStringaNulla(dtrDettaglio, "CodiceValore") Then
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).CodiceArticolo(CicloDettaglio).CodiceValore = NTSCStr(dtrDettaglio("CodiceValore"))
                                End If
                            Next
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "Descrizione") Then
                            .DatiBeniServizi.DettaglioLinee(Ciclo).Descrizione = NTSCStr(dtrDatiOrdine("Descrizione"))
                        End If
                        If Not dtrDatiOrdine.IsNull("Quantita") Then
                            ' Quantity, unit price, total price and line discount amounts use 8
                            ' decimals. Rates and percentages use 2.
                            .DatiBeniServizi.DettaglioLinee(Ciclo).Quantita = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("Quantita")), DEC_8))
                            .DatiBeniServizi.DettaglioLinee(Ciclo).QuantitaSpecified = True
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "UnitaMisura") Then
                            .DatiBeniServizi.DettaglioLinee(Ciclo).UnitaMisura = NTSCStr(dtrDatiOrdine("UnitaMisura"))
                        End If
                        ' The period dates are independent. Either can be written alone, each
                        ' through its own Specified flag.
                        If Not dtrDatiOrdine.IsNull("DataInizioPeriodo") Then
                            .DatiBeniServizi.DettaglioLinee(Ciclo).DataInizioPeriodo = NTSCDate(dtrDatiOrdine("DataInizioPeriodo"))
                            .DatiBeniServizi.DettaglioLinee(Ciclo).DataInizioPeriodoSpecified = True
                        End If
                        If Not dtrDatiOrdine.IsNull("DataFinePeriodo") Then
                            .DatiBeniServizi.DettaglioLinee(Ciclo).DataFinePeriodo = NTSCDate(dtrDatiOrdine("DataFinePeriodo"))
                            .DatiBeniServizi.DettaglioLinee(Ciclo).DataFinePeriodoSpecified = True
                        End If
                        If Not dtrDatiOrdine.IsNull("PrezzoUnitario") Then
                            ' PrezzoUnitario and PrezzoTotale have no Specified flag, so a null
                            ' value leaves the field at its default.
                            .DatiBeniServizi.DettaglioLinee(Ciclo).PrezzoUnitario = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("PrezzoUnitario")), DEC_8))
                        End If
                        ' Line discounts are loaded through the same Id_DettaglioLinee key. A
                        ' failure ends the build with the lookup's message.
                        If Not oCldCofe.GetScontiRiga(idBusiness, NTSCInt(dtrDatiOrdine("Id_DettaglioLinee")), dtScontiMaggiorazioniRiga, strErrore) Then
                            Return False
                        End If

                        If dtScontiMaggiorazioniRiga.Rows.Count > 0 Then
                            .DatiBeniServizi.DettaglioLinee(Ciclo).ScontoMaggiorazione = New FattElettrScambio.ScontoMaggiorazioneType(dtScontiMaggiorazioniRiga.Rows.Count - 1) {}
                            For CicloDettaglio = 0 To dtScontiMaggiorazioniRiga.Rows.Count - 1
                                dtrDettaglio = dtScontiMaggiorazioniRiga.Rows(CicloDettaglio)
                                .DatiBeniServizi.DettaglioLinee(Ciclo).ScontoMaggiorazione(CicloDettaglio) = New FattElettrScambio.ScontoMaggiorazioneType
                                ' The Tipo mapping matches the document-level discounts: SC or MG
                                ' after uppercasing, and any other value leaves the enum at its
                                ' default.
                                If NTSCStr(dtrDettaglio("Tipo")).ToUpper = "SC" Then
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).ScontoMaggiorazione(CicloDettaglio).Tipo = FattElettrScambio.TipoScontoMaggiorazioneType.SC
                                ElseIf NTSCStr(dtrDettaglio("Tipo")).ToUpper = "MG" Then
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).ScontoMaggiorazione(CicloDettaglio).Tipo = FattElettrScambio.TipoScontoMaggiorazioneType.MG
                                End If
                                If Not dtrDettaglio.IsNull("Percentuale") Then
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).ScontoMaggiorazione(CicloDettaglio).Percentuale = NTSCDec(FormatNumber(NTSCDec(dtrDettaglio("Percentuale")), DEC_2))
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).ScontoMaggiorazione(CicloDettaglio).PercentualeSpecified = True
                                End If
                                If Not dtrDettaglio.IsNull("Importo") Then
                                    ' Line-level discount amounts keep 8 decimals, while
                                    ' document-level discount amounts are rounded to 2.
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).ScontoMaggiorazione(CicloDettaglio).Importo = NTSCDec(FormatNumber(NTSCDec(dtrDettaglio("Importo")), DEC_8))
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).ScontoMaggiorazione(CicloDettaglio).ImportoSpecified = True
                                End If
                            Next
                        End If
                        If Not dtrDatiOrdine.IsNull("PrezzoTotale") Then
                            .DatiBeniServizi.DettaglioLinee(Ciclo).PrezzoTotale = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("PrezzoTotale")), DEC_8))
                        End If
                        'Verifico se č di tipo Recupero Iva 
                        'imposta
                        'Per gestire il dato dell'Imposta in questo TAG 
                        'Aggiunto dalla mail 11-04-2018 , che richiede la gestione di Recupero Imposta per la fattura 
                        If Not dtrDatiOrdine.IsNull("AliquotaIva") Then
                            ' The rate is rounded to 2 decimals before the zero test below. A tiny
                            ' stored rate such as 0.004 becomes 0.00 and then needs a Natura code,
                            ' just like a null rate.
                            .DatiBeniServizi.DettaglioLinee(Ciclo).AliquotaIVA = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("AliquotaIva")), DEC_2))
                        Else
                            ' A null rate becomes 0.00 here, and that 0 is exactly what sends the
                            ' line into the Natura requirement that follows.
                            .DatiBeniServizi.DettaglioLinee(Ciclo).AliquotaIVA = NTSCDec(FormatNumber(NTSCDec(0), DEC_2))
                        End If
                        ' Ritenuta is marked only for the exact text SI after uppercasing. A value
                        ' with surrounding spaces does not match.
                        If NTSCStr(dtrDatiOrdine("Ritenuta")).ToUpper = "SI" Then
                            .DatiBeniServizi.DettaglioLinee(Ciclo).Ritenuta = FattElettrScambio.RitenutaType.SI
                            .DatiBeniServizi.DettaglioLinee(Ciclo).RitenutaSpecified = True
                        End If
                        ' A zero rate, including the 0 put in when AliquotaIva is null, needs a
                        ' Natura code. Without one, the whole build stops with the mapping error.
                        ' This check runs before Natura is copied on the lines below.
                        If .DatiBeniServizi.DettaglioLinee(Ciclo).AliquotaIVA = 0 Then
                            ' The Natura test compares the converted text with an empty string
                            ' without trimming, while the copy below is gated by IsStringaNulla. A
                            ' line with a nonzero rate is never checked here.
                            If NTSCStr(dtrDatiOrdine("Natura")) = "" Then
                                'In mancanza di un presidio per le mappature è stato inserito questo errore. 
                                strErrore = "Non è stata trovata la mappatura con la Natura. Inserirla nell'apposita gestione e ripetere l'elaborazione"
                                ' This return leaves the lines already filled in oBody, which is
                                ' not attached to the invoice. oFattura keeps only its header and
                                ' an empty body slot.
                                Return False
                            End If
                        End If
                        ' ImpostaSpecified is reset for every line, so Imposta is serialized only
                        ' when the recovery branch below turns it on.
                        .DatiBeniServizi.DettaglioLinee(Ciclo).ImpostaSpecified = False
                        If bIsRecuperoIva Then
                            ' The positive check uses the value rounded to 8 decimals, while the
                            ' stored value is rounded to 2. For example, 0.004 passes the check
                            ' and is written as 0.00.
                            If Not dtrDatiOrdine.IsNull("imposta") AndAlso NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("imposta")), DEC_8)) > 0 Then
                                .DatiBeniServizi.DettaglioLinee(Ciclo).ImpostaSpecified = True
                                ' Imposta is written with 2 decimals only for the recovery
                                ' document types and only when positive.
                                .DatiBeniServizi.DettaglioLinee(Ciclo).Imposta = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("imposta")), DEC_2))
                            End If
                        End If
                        'Per gestire il dato della Natura: 
                        If Not IsStringaNulla(dtrDatiOrdine, "Natura") Then
                            ' Natura is copied whatever the rate, so a line with a nonzero rate
                            ' can still carry one if the row provides it.
                            .DatiBeniServizi.DettaglioLinee(Ciclo).Natura = NTSCStr(dtrDatiOrdine("Natura"))
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "RiferimentoAmministrazione") Then .DatiBeniServizi.DettaglioLinee(Ciclo).RiferimentoAmministrazione = NTSCStr(dtrDatiOrdine("RiferimentoAmministrazione"))
                        'Carica Prescedura per recupero dei dati. 
                        'GetAltriDati
                        If Not oCldCofe.GetAltriDati(idBusiness, NTSCInt(dtrDatiOrdine("Id_DettaglioLinee")), dtAltriDatiGestionali, strErrore) Then
                            ' Other management data is the last per-line lookup. A failure ends
                            ' the build after the line's codes, discounts and prices have already
                            ' been filled.
                            Return False
                        End If

                        ' A line whose lookup returns no rows keeps AltriDatiGestionali as
                        ' Nothing.
                        If dtAltriDatiGestionali.Rows.Count > 0 Then
                            ' The array is sized once from the row count, one AltriDatiGestionali
                            ' entry per row.
                            ReDim .DatiBeniServizi.DettaglioLinee(Ciclo).AltriDatiGestionali(dtAltriDatiGestionali.Rows.Count - 1)
                            For CicloDettaglio = 0 To dtAltriDatiGestionali.Rows.Count - 1
                                dtrDettaglio = dtAltriDatiGestionali.Rows(CicloDettaglio)
                                ' Each row yields one AltriDatiGestionaliType. TipoDato and
                                ' RiferimentoTesto are copied only when present, so an entry can
                                ' be empty apart from its numeric or date reference.
                                .DatiBeniServizi.DettaglioLinee(Ciclo).AltriDatiGestionali(CicloDettaglio) = New FattElettrScambio.AltriDatiGestionaliType
                                If Not IsStringaNulla(dtrDettaglio, "TipoDato") Then
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).AltriDatiGestionali(CicloDettaglio).TipoDato = NTSCStr(dtrDettaglio("TipoDato"))
                                End If
                                If Not IsStringaNulla(dtrDettaglio, "RiferimentoTesto") Then
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).AltriDatiGestionali(CicloDettaglio).RiferimentoTesto = NTSCStr(dtrDettaglio("RiferimentoTesto"))
                                End If
                                ' Numeric and date references are optional, and their Specified
                                ' flags decide serialization.
                                If Not dtrDettaglio.IsNull("RiferimentoNumero") Then
                                    ' RiferimentoNumero keeps 8 decimals, unlike the 2 used for
                                    ' rates and document amounts.
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).AltriDatiGestionali(CicloDettaglio).RiferimentoNumero = NTSCDec(FormatNumber(NTSCDec(dtrDettaglio("RiferimentoNumero")), DEC_8))
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).AltriDatiGestionali(CicloDettaglio).RiferimentoNumeroSpecified = True
                                End If
                                If Not dtrDettaglio.IsNull("RiferimentoData") Then
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).AltriDatiGestionali(CicloDettaglio).RiferimentoData = NTSCDate(dtrDettaglio("RiferimentoData"))
                                    .DatiBeniServizi.DettaglioLinee(Ciclo).AltriDatiGestionali(CicloDettaglio).RiferimentoDataSpecified = True
                                End If
                            Next
                        End If
                    Next
                End If
                '
                'Riepilogo IVA
                If dtRiepilogoIVa.Rows.Count > 0 Then
                    ' Each row of dtRiepilogoIVa becomes one summary entry. The summary is copied
                    ' as loaded; nothing here recomputes it from the lines or checks that the
                    ' totals agree.
                    .DatiBeniServizi.DatiRiepilogo = New FattElettrScambio.DatiRiepilogoType(dtRiepilogoIVa.Rows.Count - 1) {}
                    For Ciclo = 0 To dtRiepilogoIVa.Rows.Count - 1
                        dtrDatiOrdine = dtRiepilogoIVa.Rows(Ciclo)
                        .DatiBeniServizi.DatiRiepilogo(Ciclo) = New FattElettrScambio.DatiRiepilogoType
                        ' A null summary rate becomes 0.00, as on the lines. The summary rows have
                        ' no Natura check of their own.
                        If Not dtrDatiOrdine.IsNull("AliquotaIva") Then
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).AliquotaIVA = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("AliquotaIva")), DEC_2))
                        Else
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).AliquotaIVA = NTSCDec(FormatNumber(NTSCDec(0), DEC_2))
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "Natura") Then
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).Natura = NTSCStr(dtrDatiOrdine("Natura"))
                        End If
                        If Not dtrDatiOrdine.IsNull("SpeseAccessorie") Then
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).SpeseAccessorie = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("SpeseAccessorie")), DEC_2))
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).SpeseAccessorieSpecified = True
                        End If
                        If Not dtrDatiOrdine.IsNull("Arrotondamento") Then
                            ' The summary rounding keeps 8 decimals, unlike the document-level
                            ' Arrotondamento, which keeps 2.
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).Arrotondamento = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("Arrotondamento")), DEC_8))
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).ArrotondamentoSpecified = True
                        End If
                        ' ImponibileImporto and Imposta have no Specified flag here. A null leaves
                        ' them at their type default rather than omitting them.
                        If Not dtrDatiOrdine.IsNull("ImponibileImporto") Then
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).ImponibileImporto = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("ImponibileImporto")), DEC_2))
                        End If
                        If Not dtrDatiOrdine.IsNull("Imposta") Then
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).Imposta = NTSCDec(FormatNumber(NTSCDec(dtrDatiOrdine("Imposta")), DEC_2))
                        End If
                        ' Only I, D and S, in any case, set EsigibilitaIVA. Any other value leaves
                        ' it unspecified.
                        If NTSCStr(dtrDatiOrdine("EsigibilitaIVA")).ToUpper = "I" Then
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).EsigibilitaIVA = FattElettrScambio.EsigibilitaIVAType.I
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).EsigibilitaIVASpecified = True
                        ElseIf NTSCStr(dtrDatiOrdine("EsigibilitaIVA")).ToUpper = "D" Then
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).EsigibilitaIVA = FattElettrScambio.EsigibilitaIVAType.D
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).EsigibilitaIVASpecified = True
                        ElseIf NTSCStr(dtrDatiOrdine("EsigibilitaIVA")).ToUpper = "S" Then
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).EsigibilitaIVA = FattElettrScambio.EsigibilitaIVAType.S
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).EsigibilitaIVASpecified = True
                        End If
                        If Not IsStringaNulla(dtrDatiOrdine, "RiferimentoNormativo") Then
                            .DatiBeniServizi.DatiRiepilogo(Ciclo).RiferimentoNormativo = NTSCStr(dtrDatiOrdine("RiferimentoNormativo"))
                        End If
                    Next
                End If
                'Dati Veicoli. 
                If Not dtRowCliente.IsNull("DataImmVeicolo") And Not dtRowCliente.IsNull("TotalePercorso") Then
                    ' DatiVeicoli is created only when both the registration date and the distance
                    ' are non-null, and And evaluates both tests.
                    .DatiVeicoli = New FattElettrScambio.DatiVeicoliType()
                    .DatiVeicoli.Data = NTSCDate(dtRowCliente("DataImmVeicolo"))
                    ' TotalePercorso is written as text, in whatever form NTSCStr gives for the
                    ' column.
                    .DatiVeicoli.TotalePercorso = NTSCStr(dtRowCliente("TotalePercorso"))
                End If

                If dtDatiPagamento.Rows.Count > 0 Then
                    ' Each payment row becomes one DatiPagamento entry, with its own details array
                    ' loaded by GetDettaglioPagamento.
                    .DatiPagamento = New FattElettrScambio.DatiPagamentoType(dtDatiPagamento.Rows.Count - 1) {}
                    For Ciclo = 0 To dtDatiPagamento.Rows.Count - 1
                        .DatiPagamento(Ciclo) = New FattElettrScambio.DatiPagamentoType()
                        dtrDatiOrdine = dtDatiPagamento.Rows(Ciclo)
                        ' CondizioniPagamento is optional here, so a payment entry can be built
                        ' without it.
                        If Not IsStringaNulla(dtrDatiOrdine, "CondizioniPagamento") Then
                            .DatiPagamento(Ciclo).CondizioniPagamento = NTSCStr(dtrDatiOrdine("CondizioniPagamento"))
                        End If
                        ' Payment details are loaded per payment row through Id_DatiPagamento.
                        If Not oCldCofe.GetDettaglioPagamento(idBusiness, NTSCInt(dtrDatiOrdine("Id_DatiPagamento")), dtDettaglioPagamento, strErrore) Then
                            Return False
                        End If
                        If dtDettaglioPagamento.Rows.Count > 0 Then
                            ' The details become one entry per detail row. With no rows for a
                            ' payment, DettaglioPagamento stays Nothing for that entry.
                            .DatiPagamento(Ciclo).DettaglioPagamento = New FattElettrScambio.DettaglioPagamentoType(dtDettaglioPagamento.Rows.Count - 1) {}
                            For CicloDettaglio = 0 To dtDettaglioPagamento.Rows.Count - 1
                                .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio) = New FattElettrScambio.DettaglioPagamentoType()
                                dtrDettaglio = dtDettaglioPagamento.Rows(CicloDettaglio)
                                ' An empty ModalitaPagamento aborts the whole build before any
                                ' other field of the payment detail is copied. The payment code
                                ' mapping is treated as mandatory for every detail row.
                                If NTSCStr(dtrDettaglio("ModalitaPagamento")) = "" Then
                                    'In mancanza di un presidio per le mappature è stato inserito questo errore. 
                                    strErrore = "Non è stata trovata la mappatura di un codice pagamento. Inserirla nell'apposita gestione e ripetere l'elaborazione"
                                    ' The failing payment stays half built in oBody, with the
                                    ' detail slot just created. oBody is not yet attached, so the
                                    ' caller's invoice holds only the header.
                                    Return False
                                End If

                                If Not IsStringaNulla(dtrDettaglio, "Beneficiario") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).Beneficiario = NTSCStr(dtrDettaglio("Beneficiario"))
                                End If
                                'ModalitaPagamento
                                If Not IsStringaNulla(dtrDettaglio, "ModalitaPagamento") Then
                                    ' The test above guarantees that ModalitaPagamento is
                                    ' non-empty text here. This copy still goes through
                                    ' IsStringaNulla, like the other optional fields.
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).ModalitaPagamento = NTSCStr(dtrDettaglio("ModalitaPagamento"))
                                End If
                                'DataRiferimentoTerminiPagamento
                                If Not dtrDettaglio.IsNull("DataRiferimentoTerminiPagamento") Then
                                    ' Optional payment dates and amounts are emitted only through
                                    ' their Specified flags. ImportoPagamento has none and is
                                    ' assigned only when present.
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).DataRiferimentoTerminiPagamento = NTSCDate(dtrDettaglio("DataRiferimentoTerminiPagamento"))
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).DataRiferimentoTerminiPagamentoSpecified = True
                                End If
                                'GiorniTerminiPagamento
                                If Not dtrDettaglio.IsNull("GiorniTerminiPagamento") Then
                                    ' GiorniTerminiPagamento is written as text.
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).GiorniTerminiPagamento = NTSCStr(dtrDettaglio("GiorniTerminiPagamento"))
                                End If
                                'DataScadenzaPagamento
                                If Not dtrDettaglio.IsNull("DataScadenzaPagamento") Then
                                    ' DataScadenzaPagamento is independent of
                                    ' DataRiferimentoTerminiPagamento and GiorniTerminiPagamento.
                                    ' The code does not derive any of them from the others.
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).DataScadenzaPagamento = NTSCDate(dtrDettaglio("DataScadenzaPagamento"))
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).DataScadenzaPagamentoSpecified = True
                                End If
                                'ImportoPagamento
                                If Not dtrDettaglio.IsNull("ImportoPagamento") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).ImportoPagamento = NTSCDec(FormatNumber(NTSCDec(dtrDettaglio("ImportoPagamento")), DEC_2))
                                End If
                                'CodUfficioPostale
                                If Not IsStringaNulla(dtrDettaglio, "CodUfficioPostale") Then
                                    ' The quietanzante fields, bank codes and IBAN are copied one
                                    ' by one when present, with no cross-check between them. For
                                    ' example, an IBAN can be written without ABI and CAB.
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).CodUfficioPostale = NTSCStr(dtrDettaglio("CodUfficioPostale"))
                                End If
                                'CognomeQuietanzante
                                If Not IsStringaNulla(dtrDettaglio, "CognomeQuietanzante") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).CognomeQuietanzante = NTSCStr(dtrDettaglio("CognomeQuietanzante"))
                                End If
                                'NomeQuietanzante
                                If Not IsStringaNulla(dtrDettaglio, "NomeQuietanzante") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).NomeQuietanzante = NTSCStr(dtrDettaglio("NomeQuietanzante"))
                                End If
                                'CFQuietanzante
                                If Not IsStringaNulla(dtrDettaglio, "CFQuietanzante") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).CFQuietanzante = NTSCStr(dtrDettaglio("CFQuietanzante"))
                                End If
                                'TitoloQuietanzante
                                If Not IsStringaNulla(dtrDettaglio, "TitoloQuietanzante") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).TitoloQuietanzante = NTSCStr(dtrDettaglio("TitoloQuietanzante"))
                                End If
                                'IstitutoFinanziario
                                If Not IsStringaNulla(dtrDettaglio, "IstitutoFinanziario") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).IstitutoFinanziario = NTSCStr(dtrDettaglio("IstitutoFinanziario"))
                                End If

                                If Not IsStringaNulla(dtrDettaglio, "IBAN") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).IBAN = NTSCStr(dtrDettaglio("IBAN"))
                                End If
                                If Not IsStringaNulla(dtrDettaglio, "ABI") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).ABI = NTSCStr(dtrDettaglio("ABI"))
                                End If
                                If Not IsStringaNulla(dtrDettaglio, "CAB") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).CAB = NTSCStr(dtrDettaglio("CAB"))
                                End If
                                If Not IsStringaNulla(dtrDettaglio, "BIC") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).BIC = NTSCStr(dtrDettaglio("BIC"))
                                End If
                                'ScontoPagamentoAnticipato
                                If Not dtrDettaglio.IsNull("ScontoPagamentoAnticipato") Then
                                    ' The early-payment discount, its limit date, the late penalty
                                    ' and its start date each depend only on their own column.
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).ScontoPagamentoAnticipato = NTSCDec(FormatNumber(NTSCDec(dtrDettaglio("ScontoPagamentoAnticipato")), DEC_2))
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).ScontoPagamentoAnticipatoSpecified = True
                                End If
                                'DataLimitePagamentoAnticipato
                                If Not dtrDettaglio.IsNull("DataLimitePagamentoAnticipato") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).DataLimitePagamentoAnticipato = NTSCDate(dtrDettaglio("DataLimitePagamentoAnticipato"))
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).DataLimitePagamentoAnticipatoSpecified = True

                                End If
                                'PenalitaPagamentiRitardati
                                If Not dtrDettaglio.IsNull("PenalitaPagamentiRitardati") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).PenalitaPagamentiRitardati = NTSCDec(FormatNumber(NTSCDec(dtrDettaglio("PenalitaPagamentiRitardati")), DEC_2))
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).PenalitaPagamentiRitardatiSpecified = True
                                End If
                                'DataDecorrenzaPenale
                                If Not dtrDettaglio.IsNull("DataDecorrenzaPenale") Then
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).DataDecorrenzaPenale = NTSCDate(dtrDettaglio("DataDecorrenzaPenale"))
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).DataDecorrenzaPenaleSpecified = True
                                End If
                                'CodicePagamento
                                If Not IsStringaNulla(dtrDettaglio, "CodicePagamento") Then
                                    ' CodicePagamento is the last detail field copied. After it,
                                    ' the loop moves to the next detail row of the same payment.
                                    .DatiPagamento(Ciclo).DettaglioPagamento(CicloDettaglio).CodicePagamento = NTSCStr(dtrDettaglio("CodicePagamento"))
                                End If
                            Next
                        End If
                    Next
                End If
            End With

            ' The body is stored in the array before Allegati is filled through oBody. Attachments
            ' added afterwards reach the invoice only while the body type is a class. With a
            ' structure, the stored copy would not see them.
            oFattura.FatturaElettronicaBody(0) = oBody
            'Allegati
            If dtFatturaElettronicAttachament.Rows.Count > 0 Then
                ' GC.Collect forces a full collection before the attachment arrays are created. It
                ' has no effect on the data copied into the invoice.
                GC.Collect()
                ' One attachment entry is made per row. Missing text fields stay unset.
                oBody.Allegati = New FattElettrScambio.AllegatiType(dtFatturaElettronicAttachament.Rows.Count - 1) {}
                For Ciclo = 0 To dtFatturaElettronicAttachament.Rows.Count - 1
                    oBody.Allegati(Ciclo) = New FattElettrScambio.AllegatiType()
                    dtrDatiOrdine = dtFatturaElettronicAttachament.Rows(Ciclo)
                    ' NomeAttachment, AlgoritmoCompressione, FormatoAttachment and
                    ' DescrizioneAttachment are each optional here, so an entry can carry only its
                    ' bytes.
                    If Not IsStringaNulla(dtrDatiOrdine, "NomeAttachment") Then
                        oBody.Allegati(Ciclo).NomeAttachment = NTSCStr(dtrDatiOrdine("NomeAttachment"))
                    End If
                    If Not IsStringaNulla(dtrDatiOrdine, "AlgoritmoCompressione") Then
                        oBody.Allegati(Ciclo).AlgoritmoCompressione = NTSCStr(dtrDatiOrdine("AlgoritmoCompressione"))
                    End If
                    If Not IsStringaNulla(dtrDatiOrdine, "FormatoAttachment") Then
                        oBody.Allegati(Ciclo).FormatoAttachment = NTSCStr(dtrDatiOrdine("FormatoAttachment"))
                    End If
                    If Not IsStringaNulla(dtrDatiOrdine, "DescrizioneAttachment") Then
                        oBody.Allegati(Ciclo).DescrizioneAttachment = NTSCStr(dtrDatiOrdine("DescrizioneAttachment"))
                    End If

                    If Not dtrDatiOrdine.IsNull("Attachment") Then
                        ' The Attachment column must hold a byte array. Any other type throws and
                        ' ends in the Catch, leaving strErrore with the exception text.
                        oBody.Allegati(Ciclo).Attachment = CType(dtrDatiOrdine("Attachment"), Byte())
                    End If
                Next
            End If

            ' True is returned only when every step above completed. Each early Return False
            ' leaves bResult at its default False.
            bResult = True
        Catch ex As Exception
            ' Any exception is reported as ex.ToString, which includes the stack trace, and the
            ' method returns False.
            strErrore = ex.ToString
        End Try
        ' Every path through the Try that does not return early ends here. True means both the
        ' header and the body are in oFattura. A False from the Catch can leave oFattura with the
        ' header, and possibly the body, already stored.
        Return bResult
    End Function

End Class
