' Writes the general-data section of Italian electronic invoices, given as objects of the ordinary
' 1.2.1 and simplified 1.0.1 FatturaElettronica types, into the LANBERIA_FE_DatiGenerali table,
' and for the ordinary format also into LANBERIA_FE_TestMag and LANBERIA_FE_DatiGenerali_Ritenuta.
' Get_IDDatiGenerali reads an integer from a database scalar function. Each Insert method takes an
' id and a body index, flattens header buyer data and the chosen body's data into local strings,
' then builds one concatenated INSERT. All three methods report failure through a False result and
' the ByRef msg instead of throwing, and none of them opens, commits or rolls back a transaction.
Imports System.Data.Common
Imports BEHHCRAR

Imports BEHHNTSP
Imports BENTSSER
Imports BETABUTT
Imports BNMSTDLG
Imports BNORGSOR
Imports DevExpress.Utils.Menu
Imports SytaVan.CLN__STD
Imports Lanveren.BusinessFile.GestoreBF

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

#Region "SPID_FE"


    ''' <summary>
    ''' Reads the single column aliased id through OpenRecordset on the MASTER database, passing
    ''' Nothing rather than a caller connection, so it does not run on the conn the Insert methods
    ''' receive. If the result has no rows, idDatiGenerali keeps the value the caller passed in and
    ''' the function still returns True. Any exception, including a failing query, yields False with
    ''' its text in msg; msg is left untouched on success.
    ''' </summary>
    Public Overridable Function Get_IDDatiGenerali(ByRef idDatiGenerali As Integer, ByRef msg As String) As Boolean

        Dim sSQL As String = String.Empty
        Dim dtResult As DataTable = Nothing

        Try

            ' The function is called with no arguments, so its result depends only on database
            ' state; the alias id is what the row lookup below reads back by name.
            sSQL = "select [dbo].[Fnc_LANBERIA_Get_New_DatiGenerali]() as id"

            dtResult = OpenRecordset(sSQL, CLE__APP.DBTIPO.MASTER, Nothing)

            ' A SELECT of a scalar function with no FROM clause yields one row, so only row 0 is
            ' read.
            If dtResult.Rows.Count <> 0 Then
                idDatiGenerali = CLN__STD.NTSCInt(dtResult.Rows(0)("id"))
            End If

            Return True

        Catch ex As Exception
            ' Only the exception text is kept; idDatiGenerali is not reset on failure.
            msg = ex.Message

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one LANBERIA_FE_DatiGenerali row for the body at bodyIndex of a simplified-format
    ''' invoice, using the caller's connection. It returns False with the message in msg on any
    ''' exception. Statements already executed on conn are not undone here.
    ''' </summary>
    Public Overridable Function Insert_DatiGeneraliFSM10(ByVal objFattElettr As FattElettr_Semplificata_1_0_1.FatturaElettronicaType,
                                                         ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal bodyIndex As Integer,
                                                     ByVal docAcquistoVendita As String,
                                                     ByRef msg As String) As Boolean
        ' The locals start at the values the INSERT receives when the source has nothing: empty
        ' strings for text, "0" for the numeric columns and the bare literal NULL for the two date
        ' columns. In the simplified format sCausale, sTipoRitenuta, sImportoRitenuta,
        ' sAliquotaRitenuta, sCausalePagamento, nImportoBollo, dDataImmVeicolo, sTotalePercorso
        ' and sRiferimentoAmministrazione are never reassigned, so their columns always get these
        ' defaults.
        Dim sSQL As String = ""
        Dim FatturaElettronicaBody As FattElettr_Semplificata_1_0_1.FatturaElettronicaBodyType = Nothing
        Dim CessionarioCommittente As FattElettr_Semplificata_1_0_1.CessionarioCommittenteType = Nothing

        Dim sCausale As String = ""
        Dim sTipoRitenuta As String = ""

        ' These numeric strings are concatenated into VALUES without quoting, so they must stay
        ' valid SQL numeric text.
        Dim sImportoRitenuta As String = "0"
        Dim sAliquotaRitenuta As String = "0"

        Dim sCausalePagamento As String = ""

        Dim sNumeroBollo As String = ""
        Dim nImportoBollo As String = "0"

        Dim nNumeroFatturaPrincipale As String = ""
        ' "NULL" goes into the statement as a keyword, not a quoted string, so an unset date
        ' becomes a SQL NULL.
        Dim dDataFatturaPrincipale As String = "NULL"
        Dim dDataImmVeicolo As String = "NULL"
        Dim sTotalePercorso As String = ""
        Dim sDenominazione As String = ""
        Dim sNome As String = ""
        Dim sCognome As String = ""
        Dim sRiferimentoAmministrazione As String = "" 'RiferimentoAmministrazione
        Dim sClientePrivato As String = ""
        Dim sIndirizzoPecCliPriv As String = ""
        Dim sStabOrgIndirizzo As String = "" 'Indirizzo Stabile Organizzazione
        Dim sStabOrgNumeroCivico As String = ""  'Numero Civico Stabile Organizzazione
        Dim sStabOrgCAP As String = "" 'CAP Stabile Organizzazione
        Dim sStabOrgComune As String = "" 'Comune Stabile Organizzazione
        Dim sStabOrgProvincia As String = "" 'Provincia Stabile Organizzazione
        Dim sStabOrgNazione As String = "" 'Nazione Stabile Organizzazione
        Dim sRapprFiscIdPaese As String = ""
        Dim sRapprFiscIdCodice As String = ""
        Dim sRapprFiscDenominazione As String = ""
        Dim sRapprFiscNome As String = ""
        Dim sRapprFiscCognome As String = ""
        Dim sClienteCodiceFiscale As String = "" 'Codice fiscale Committente
        Dim sClienteStatoPartitaIVA As String = "" 'Paese Partita IVA Committente
        Dim sClienteNumeroPartitaIva As String = "" 'Numero Partita IVA Committente
        Dim sSedeIndirizzo As String = ""
        Dim sSedeNumeroCivico As String = ""
        Dim sSedeCAP As String = ""
        Dim sSedeComune As String = ""
        Dim sSedeProvincia As String = ""
        Dim sSedeNazione As String = ""

        Try

            ' The buyer block lives in the header, shared by every body of the file, so the same
            ' buyer data is written whichever bodyIndex is chosen.
            CessionarioCommittente = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente


            If objFattElettr.FatturaElettronicaBody.Length < bodyIndex AndAlso objFattElettr.FatturaElettronicaBody(bodyIndex) Is Nothing Then
                Return False
            End If
            ' All document-level fields below come from this one body; other bodies of the same
            ' file are written by separate calls with their own index and id.
            FatturaElettronicaBody = objFattElettr.FatturaElettronicaBody(bodyIndex)

            ' In the simplified format the principal-invoice columns are filled from the body's
            ' own number and date, so NumeroFatturaPrincipale and DataFatturaPrincipale repeat
            ' NumeroDocumento and DataDocumento in the same row.
            nNumeroFatturaPrincipale = NTSCStr(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Numero)
            dDataFatturaPrincipale = CDataSQL(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Data)

            ' BolloVirtuale is read only when its Specified flag is set; otherwise NumeroBollo is
            ' written as an empty string, and ImportoBollo stays "0" in this format either way.
            If FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.BolloVirtualeSpecified Then
                sNumeroBollo = NTSCStr(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.BolloVirtuale)
            End If


            ' The buyer's name is held as parallel arrays: ItemsElementName(i) says which field
            ' Items(i) is. Each match overwrites, so if a kind appears twice the last one wins,
            ' and kinds other than the three tested are ignored. Example: kinds [Nome, Cognome]
            ' with items ["X", "Y"] set sNome to X and sCognome to Y and leave sDenominazione
            ' empty.
            If Not objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi Is Nothing Then
                For index As Integer = 0 To objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.ItemsElementName.Length - 1
                    If objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.ItemsElementName(index) = FattElettr_Semplificata_1_0_1.ItemsChoiceType5.Denominazione Then
                        sDenominazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Items(index))
                    ElseIf objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.ItemsElementName(index) = FattElettr_Semplificata_1_0_1.ItemsChoiceType5.Nome Then
                        sNome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Items(index))
                    ElseIf objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.ItemsElementName(index) = FattElettr_Semplificata_1_0_1.ItemsChoiceType5.Cognome Then
                        sCognome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Items(index))
                    End If
                Next
            End If


            ' Fixed to "S" in this format regardless of transmission data; the ordinary-format
            ' method derives it from FormatoTrasmissione instead.
            sClientePrivato = "S"
            ' An absent PEC address leaves the column as an empty string.
            If Not objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario Is Nothing Then
                sIndirizzoPecCliPriv = NTSCStr(objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario)
            End If

            ' The permanent-establishment address is copied only when both AltriDatiIdentificativi
            ' and its StabileOrganizzazione exist; if either is missing all six StabOrg columns
            ' stay empty.
            If Not CessionarioCommittente.AltriDatiIdentificativi Is Nothing AndAlso Not CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione Is Nothing Then
                sStabOrgIndirizzo = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Indirizzo)
                sStabOrgNumeroCivico = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.NumeroCivico)
                sStabOrgCAP = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.CAP)
                sStabOrgComune = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Comune)
                sStabOrgProvincia = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Provincia)
                sStabOrgNazione = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Nazione)
            End If

            ' VAT country and code of the fiscal representative are read only when IdFiscaleIVA
            ' exists; the name fields use the same parallel-array scheme as the buyer, with
            ' ItemsChoiceType4 and last match winning.
            If Not CessionarioCommittente.AltriDatiIdentificativi Is Nothing AndAlso Not CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale Is Nothing Then

                If Not CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.IdFiscaleIVA Is Nothing Then
                    sRapprFiscIdPaese = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.IdFiscaleIVA.IdPaese)
                    sRapprFiscIdCodice = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.IdFiscaleIVA.IdCodice)
                End If

                For index As Integer = 0 To CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.ItemsElementName.Length - 1
                    If CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.ItemsElementName(index) = FattElettr_Semplificata_1_0_1.ItemsChoiceType4.Denominazione Then
                        sRapprFiscDenominazione = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Items(index))
                    ElseIf CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.ItemsElementName(index) = FattElettr_Semplificata_1_0_1.ItemsChoiceType4.Nome Then
                        sRapprFiscNome = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Items(index))
                    ElseIf CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.ItemsElementName(index) = FattElettr_Semplificata_1_0_1.ItemsChoiceType4.Cognome Then
                        sRapprFiscCognome = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Items(index))
                    End If
                Next
            End If

            ' In this format the buyer's VAT id and tax code sit under IdentificativiFiscali and
            ' are checked separately, so a buyer with only a tax code gets empty VAT columns.
            If Not CessionarioCommittente.IdentificativiFiscali Is Nothing Then

                If Not CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA Is Nothing Then
                    sClienteStatoPartitaIVA = NTSCStr(CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdPaese)
                    sClienteNumeroPartitaIva = NTSCStr(CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice)
                End If
                If Not CessionarioCommittente.IdentificativiFiscali.CodiceFiscale Is Nothing Then
                    sClienteCodiceFiscale = NTSCStr(CessionarioCommittente.IdentificativiFiscali.CodiceFiscale)
                End If
            End If

            ' The head-office address follows the same rule as the permanent establishment: both
            ' AltriDatiIdentificativi and Sede must exist, otherwise the six Sede columns are
            ' empty.
            If Not CessionarioCommittente.AltriDatiIdentificativi Is Nothing AndAlso Not CessionarioCommittente.AltriDatiIdentificativi.Sede Is Nothing Then
                sSedeIndirizzo = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.Sede.Indirizzo)
                sSedeNumeroCivico = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.Sede.NumeroCivico)
                sSedeCAP = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.Sede.CAP)
                sSedeComune = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.Sede.Comune)
                sSedeProvincia = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.Sede.Provincia)
                sSedeNazione = NTSCStr(CessionarioCommittente.AltriDatiIdentificativi.Sede.Nazione)
            End If


            ' The column list and the VALUES list match by position only, so adding or moving a
            ' column means placing its value at the same position. Text values pass through
            ' CStrSQL, while idDatiGenerali, the numeric strings and the pre-built date strings
            ' are concatenated as they are; in this format ImportoTotaleDocumento comes from
            ' CDblSQL(0D), NormaDiRiferimento is the literal '' and ClienteTitolo and
            ' ClienteCodEORI come from empty strings.
            sSQL = "INSERT INTO LANBERIA_FE_DatiGenerali " &
                    "( ID_DatiGenerali,TipoDocumento,Divisa,DataDocumento,NumeroDocumento " &
                    ",ImportoTotaleDocumento, Arrotondamento, Causale, Art73, NormaDiRiferimento " &
                    ",TipoRitenuta, ImportoRitenuta, AliquotaRitenuta, CausalePagamento, NumeroBollo " &
                    ",ImportoBollo, NumeroFatturaPrincipale, DataFatturaPrincipale, DataImmVeicolo " &
                    ",TotalePercorso, ClienteCodiceDestinatario, ClienteStatoPartitaIVA, ClienteNumeroPartitaIva " &
                    ",ClienteCodiceFiscale, ClienteDenominazione, ClienteNome, ClienteCognome, ClienteTitolo " &
                    ",ClienteCodEORI, SedeIndirizzo, SedeNumeroCivico, SedeCAP, SedeComune, SedeProvincia " &
                    ",SedeNazione, RiferimentoAmministrazione, ClientePrivato, IndirizzoPecCliPriv " &
                    ",StabOrgIndirizzo, StabOrgNumeroCivico, StabOrgCAP, StabOrgComune, StabOrgProvincia " &
                    ",StabOrgNazione, RapprFiscStatoPartitaIVA, RapprFiscNumeroPartitaIva, RapprFiscDenominazione " &
                    ",RapprFiscNome, RapprFiscCognome, DocAcquistoVendita  " &
                    ") VALUES (" & idDatiGenerali & ", " &
                    CStrSQL(NTSCStr(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.TipoDocumento)) & ", " &
                    CStrSQL(NTSCStr(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Divisa)) & "," & CDataSQL(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Data) & "," &
                    CStrSQL((FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Numero)) & ", " &
                    CDblSQL(0D) & "," & CDblSQL("''") & ", " &
                    CStrSQL(sCausale) & ", " &
                    CStrSQL(NTSCStr(" ")) & ", ''," &
                    CStrSQL(sTipoRitenuta) & ", " &
                    sImportoRitenuta & ", " &
                    sAliquotaRitenuta & ", " &
                    CStrSQL(sCausalePagamento) & ", " &
                    CStrSQL(sNumeroBollo) & "," &
                    nImportoBollo.ToString & ", " &
                    CStrSQL(nNumeroFatturaPrincipale) & ", " &
                    dDataFatturaPrincipale & "," & dDataImmVeicolo & "," &
                    CStrSQL(sTotalePercorso) & ", " &
                    CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario)) & ", " &
                    CStrSQL(NTSCStr(sClienteStatoPartitaIVA)) & ", " &
                    CStrSQL(NTSCStr(sClienteNumeroPartitaIva)) & ", " &
                    CStrSQL(NTSCStr(sClienteCodiceFiscale)) & ", " &
                    CStrSQL(sDenominazione) & ", " &
                        CStrSQL(sNome) & ", " &
                        CStrSQL(sCognome) & ", " &
                        CStrSQL(NTSCStr("")) & "," &
                    CStrSQL(NTSCStr("")) & ", " &
                        CStrSQL(NTSCStr(sSedeIndirizzo)) & ", " &
                        CStrSQL(NTSCStr(sSedeNumeroCivico)) & ", " &
                        CStrSQL(NTSCStr(sSedeCAP)) & ", " &
                        CStrSQL(NTSCStr(sSedeComune)) & ", " &
                        CStrSQL(NTSCStr(sSedeProvincia)) & ", " &
                        CStrSQL(NTSCStr(sSedeNazione)) & ", " &
                        CStrSQL(sRiferimentoAmministrazione) & ", " &
                        CStrSQL(sClientePrivato) & ", " &
                        CStrSQL(sIndirizzoPecCliPriv) & ", " &
                        CStrSQL(sStabOrgIndirizzo) & ", " &
                        CStrSQL(sStabOrgNumeroCivico) & ", " &
                        CStrSQL(sStabOrgCAP) & ", " &
                        CStrSQL(sStabOrgComune) & ", " &
                        CStrSQL(sStabOrgProvincia) & ", " &
                        CStrSQL(sStabOrgNazione) & ", " &
                        CStrSQL(sRapprFiscIdPaese) & ", " &
                        CStrSQL(sRapprFiscIdCodice) & ", " &
                        CStrSQL(sRapprFiscDenominazione) & ", " &
                        CStrSQL(sRapprFiscNome) & ", " &
                        CStrSQL(sRapprFiscCognome) & ", " &
                        CStrSQL(docAcquistoVendita) & ")"


            ' The statement runs on the conn the caller supplies; an exception from it reaches the
            ' Catch and becomes a False result.
            Execute(sSQL, CLE__APP.DBTIPO.MASTER, conn)

            ' True means the single INSERT ran; this format writes no TestMag update and no
            ' withholding rows.
            Return True

        Catch ex As Exception
            ' msg receives only the exception text, without saying which field or statement
            ' failed.
            msg = ex.Message

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes the LANBERIA_FE_DatiGenerali row for the body at bodyIndex of an ordinary-format
    ''' invoice. If a stamp amount is present, it also updates LANBERIA_FE_TestMag and adds one
    ''' LANBERIA_FE_DatiGenerali_Ritenuta row per withholding. It returns False with the message in
    ''' msg on any exception.
    ''' </summary>
    Public Overridable Function Insert_DatiGenerali(ByVal objFattElettr As FattElettr_1_2_1.FatturaElettronicaType,
                                                     ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal bodyIndex As Integer,
                                                     ByVal docAcquistoVendita As String,
                                                     ByRef msg As String) As Boolean
        ' Same defaults as in the simplified method, but here most of them are overwritten from
        ' the body and header. Buyer tax code, title, EORI code and head office have no locals
        ' because the INSERT reads them straight from CessionarioCommittente.
        Dim sSQL As String = ""
        Dim FatturaElettronicaBody As FattElettr_1_2_1.FatturaElettronicaBodyType = Nothing
        Dim CessionarioCommittente As FattElettr_1_2_1.CessionarioCommittenteType = Nothing

        Dim sCausale As String = ""
        Dim sTipoRitenuta As String = ""

        Dim sImportoRitenuta As String = "0"
        Dim sAliquotaRitenuta As String = "0"

        Dim sCausalePagamento As String = ""

        Dim sNumeroBollo As String = ""
        Dim nImportoBollo As String = "0"

        Dim nNumeroFatturaPrincipale As String = ""
        Dim dDataFatturaPrincipale As String = "NULL"
        Dim dDataImmVeicolo As String = "NULL"
        Dim sTotalePercorso As String = ""
        Dim sDenominazione As String = ""
        Dim sNome As String = ""
        Dim sCognome As String = ""
        Dim sRiferimentoAmministrazione As String = "" 'RiferimentoAmministrazione
        Dim sClientePrivato As String = ""
        Dim sIndirizzoPecCliPriv As String = ""
        Dim sStabOrgIndirizzo As String = "" 'Indirizzo Stabile Organizzazione
        Dim sStabOrgNumeroCivico As String = ""  'Numero Civico Stabile Organizzazione
        Dim sStabOrgCAP As String = "" 'CAP Stabile Organizzazione
        Dim sStabOrgComune As String = "" 'Comune Stabile Organizzazione
        Dim sStabOrgProvincia As String = "" 'Provincia Stabile Organizzazione
        Dim sStabOrgNazione As String = "" 'Nazione Stabile Organizzazione
        Dim sRapprFiscIdPaese As String = ""
        Dim sRapprFiscIdCodice As String = ""
        Dim sRapprFiscDenominazione As String = ""
        Dim sRapprFiscNome As String = ""
        Dim sRapprFiscCognome As String = ""
        Dim sClienteStatoPartitaIVA As String = "" 'Paese Partita IVA Committente
        Dim sClienteNumeroPartitaIva As String = "" 'Numero Partita IVA Committente

        Try

            ' The buyer block comes from the header and is the same for every bodyIndex.
            CessionarioCommittente = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente
            If objFattElettr.FatturaElettronicaBody.Length < bodyIndex AndAlso objFattElettr.FatturaElettronicaBody(bodyIndex) Is Nothing Then
                Return False
            End If
            ' Every document-level value below is read from this single body.
            FatturaElettronicaBody = objFattElettr.FatturaElettronicaBody(bodyIndex)

            ' Causale text is collected only when docAcquistoVendita equals "V"; for any other
            ' value the Causale column is written as an empty string.
            If docAcquistoVendita = "V" Then

                If Not FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Causale Is Nothing Then
                    ' Each line is appended followed by one space, so lines ["A", "B"] give "A B "
                    ' with a trailing space.
                    For Each Causale As String In FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Causale
                        sCausale += Causale + " "
                    Next
                End If

                ' Caps the text at 1000 characters: a 1200-character string keeps its first 997
                ' characters and gains "...", giving exactly 1000; strings of 1000 or fewer pass
                ' unchanged.
                If sCausale.Length > 1000 Then
                    sCausale = sCausale.Substring(0, 997) & "..."
                End If

            End If


            ' The main row carries only the first withholding entry; the complete list is written
            ' later, one row per entry, to LANBERIA_FE_DatiGenerali_Ritenuta.
            If Not FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta Is Nothing AndAlso FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.Length > 0 Then

                sTipoRitenuta = FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta(0).TipoRitenuta.ToString
                sImportoRitenuta = CDblSQL(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta(0).ImportoRitenuta)
                sAliquotaRitenuta = CDblSQL(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta(0).AliquotaRitenuta)
                sCausalePagamento = NTSCStr(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta(0).CausalePagamento)
            End If

            ' Without DatiBollo, NumeroBollo stays empty and ImportoBollo stays "0", which also
            ' skips the TestMag update after the INSERT.
            If Not FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo Is Nothing Then

                sNumeroBollo = NTSCStr(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo.BolloVirtuale)

                If FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBolloSpecified = False Then
                    nImportoBollo = CStr(2) '2 indica che non ci sono informazioni
                Else
                    ' The specified amount replaces the marker; the resulting text is concatenated
                    ' unquoted into the INSERT and is also what the CDbl test before the TestMag
                    ' update reads.
                    nImportoBollo = CDblSQL(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo)
                End If

            End If

            ' The principal invoice is optional; its number is copied whenever the block exists,
            ' even if its date is unset.
            If Not FatturaElettronicaBody.DatiGenerali.FatturaPrincipale Is Nothing Then
                nNumeroFatturaPrincipale = NTSCStr(FatturaElettronicaBody.DatiGenerali.FatturaPrincipale.NumeroFatturaPrincipale)
                ' DateTime.MinValue stands for a date that was never set; in that case the column
                ' keeps the bare NULL instead of a formatted date.
                If FatturaElettronicaBody.DatiGenerali.FatturaPrincipale.DataFatturaPrincipale <> System.DateTime.MinValue Then
                    dDataFatturaPrincipale = CDataSQL(FatturaElettronicaBody.DatiGenerali.FatturaPrincipale.DataFatturaPrincipale)
                End If
            End If

            ' Vehicle data is optional; TotalePercorso is copied whenever the block exists, even
            ' when the registration date stays NULL.
            If Not FatturaElettronicaBody.DatiVeicoli Is Nothing Then
                If FatturaElettronicaBody.DatiVeicoli.Data <> System.DateTime.MinValue Then
                    dDataImmVeicolo = CDataSQL(FatturaElettronicaBody.DatiVeicoli.Data)
                End If
                sTotalePercorso = NTSCStr(FatturaElettronicaBody.DatiVeicoli.TotalePercorso)
            End If

            ' The buyer's name is held in parallel arrays typed by ItemsChoiceType3; each match
            ' overwrites, so the last Denominazione, Nome or Cognome wins and other kinds are
            ' ignored.
            For index As Integer = 0 To objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName.Length - 1
                If objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(index) = FattElettr_1_2_1.ItemsChoiceType3.Denominazione Then
                    sDenominazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(index))
                ElseIf objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(index) = FattElettr_1_2_1.ItemsChoiceType3.Nome Then
                    sNome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(index))
                ElseIf objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(index) = FattElettr_1_2_1.ItemsChoiceType3.Cognome Then
                    sCognome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(index))
                End If
            Next

            ' RiferimentoAmministrazione is taken from the seller block (CedentePrestatore), not
            ' from the buyer.
            If Not objFattElettr.FatturaElettronicaHeader.CedentePrestatore.RiferimentoAmministrazione Is Nothing Then
                sRiferimentoAmministrazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.RiferimentoAmministrazione)
            End If


            ' Only the FPA12 transmission format marks the row as non-private "N"; every other
            ' format value gives "S".
            If objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione = FattElettr_1_2_1.FormatoTrasmissioneType.FPA12 Then
                sClientePrivato = "N"
            Else
                sClientePrivato = "S"
            End If


            ' An absent PEC address leaves the column as an empty string.
            If Not objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario Is Nothing Then
                sIndirizzoPecCliPriv = NTSCStr(objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario)
            End If

            ' In this format StabileOrganizzazione hangs directly off the buyer; when absent all
            ' six StabOrg columns stay empty.
            If Not CessionarioCommittente.StabileOrganizzazione Is Nothing Then
                sStabOrgIndirizzo = NTSCStr(CessionarioCommittente.StabileOrganizzazione.Indirizzo)
                sStabOrgNumeroCivico = NTSCStr(CessionarioCommittente.StabileOrganizzazione.NumeroCivico)
                sStabOrgCAP = NTSCStr(CessionarioCommittente.StabileOrganizzazione.CAP)
                sStabOrgComune = NTSCStr(CessionarioCommittente.StabileOrganizzazione.Comune)
                sStabOrgProvincia = NTSCStr(CessionarioCommittente.StabileOrganizzazione.Provincia)
                sStabOrgNazione = NTSCStr(CessionarioCommittente.StabileOrganizzazione.Nazione)
            End If

            ' The representative's name uses the same parallel-array scheme with ItemsChoiceType4,
            ' last match winning.
            If Not CessionarioCommittente.RappresentanteFiscale Is Nothing Then

                sRapprFiscIdPaese = NTSCStr(CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdPaese)
                sRapprFiscIdCodice = NTSCStr(CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdCodice)

                For index As Integer = 0 To CessionarioCommittente.RappresentanteFiscale.ItemsElementName.Length - 1
                    If CessionarioCommittente.RappresentanteFiscale.ItemsElementName(index) = FattElettr_1_2_1.ItemsChoiceType4.Denominazione Then
                        sRapprFiscDenominazione = NTSCStr(CessionarioCommittente.RappresentanteFiscale.Items(index))
                    ElseIf CessionarioCommittente.RappresentanteFiscale.ItemsElementName(index) = FattElettr_1_2_1.ItemsChoiceType4.Nome Then
                        sRapprFiscNome = NTSCStr(CessionarioCommittente.RappresentanteFiscale.Items(index))
                    ElseIf CessionarioCommittente.RappresentanteFiscale.ItemsElementName(index) = FattElettr_1_2_1.ItemsChoiceType4.Cognome Then
                        sRapprFiscCognome = NTSCStr(CessionarioCommittente.RappresentanteFiscale.Items(index))
                    End If
                Next
            End If


            ' The VAT id is optional and, when missing, leaves both VAT columns empty; the tax
            ' code is read directly inside the INSERT.
            If Not CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA Is Nothing Then
                sClienteStatoPartitaIVA = NTSCStr(CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese)
                sClienteNumeroPartitaIva = NTSCStr(CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice)
            End If


            ' Same positional column and value lists as the simplified method; here
            ' ImportoTotaleDocumento, Arrotondamento, Art73, Titolo, CodEORI and the six Sede
            ' fields come straight from the objects, and NormaDiRiferimento is still the literal
            ' ''.
            sSQL = "INSERT INTO LANBERIA_FE_DatiGenerali " &
                    "( ID_DatiGenerali,TipoDocumento,Divisa,DataDocumento,NumeroDocumento " &
                    ",ImportoTotaleDocumento, Arrotondamento, Causale, Art73, NormaDiRiferimento " &
                    ",TipoRitenuta, ImportoRitenuta, AliquotaRitenuta, CausalePagamento, NumeroBollo " &
                    ",ImportoBollo, NumeroFatturaPrincipale, DataFatturaPrincipale, DataImmVeicolo " &
                    ",TotalePercorso, ClienteCodiceDestinatario, ClienteStatoPartitaIVA, ClienteNumeroPartitaIva " &
                    ",ClienteCodiceFiscale, ClienteDenominazione, ClienteNome, ClienteCognome, ClienteTitolo " &
                    ",ClienteCodEORI, SedeIndirizzo, SedeNumeroCivico, SedeCAP, SedeComune, SedeProvincia " &
                    ",SedeNazione, RiferimentoAmministrazione, ClientePrivato, IndirizzoPecCliPriv " &
                    ",StabOrgIndirizzo, StabOrgNumeroCivico, StabOrgCAP, StabOrgComune, StabOrgProvincia " &
                    ",StabOrgNazione, RapprFiscStatoPartitaIVA, RapprFiscNumeroPartitaIva, RapprFiscDenominazione " &
                    ",RapprFiscNome, RapprFiscCognome, DocAcquistoVendita  " &
                    ") VALUES (" & idDatiGenerali & ", " &
                    CStrSQL(NTSCStr(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.TipoDocumento)) & ", " &
                    CStrSQL(NTSCStr(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Divisa)) & "," &
                    CDataSQL(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Data) & "," &
                    CStrSQL((FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Numero)) & ", " &
                    CDblSQL(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento) & "," &
                    CDblSQL(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Arrotondamento) & ", " &
                    CStrSQL(sCausale) & ", " &
                    CStrSQL(NTSCStr(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Art73)) & ", ''," &
                    CStrSQL(sTipoRitenuta) & ", " &
                    sImportoRitenuta & ", " &
                    sAliquotaRitenuta & ", " &
                    CStrSQL(sCausalePagamento) & ", " &
                    CStrSQL(sNumeroBollo) & "," &
                    nImportoBollo.ToString & ", " &
                    CStrSQL(nNumeroFatturaPrincipale) & ", " &
                    dDataFatturaPrincipale & "," & dDataImmVeicolo & "," &
                    CStrSQL(sTotalePercorso) & ", " &
                    CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario)) & ", " &
                    CStrSQL(NTSCStr(sClienteStatoPartitaIVA)) & ", " &
                    CStrSQL(NTSCStr(sClienteNumeroPartitaIva)) & ", " &
                    CStrSQL(NTSCStr(CessionarioCommittente.DatiAnagrafici.CodiceFiscale)) & ", " &
                    CStrSQL(sDenominazione) & ", " &
                    CStrSQL(sNome) & ", " &
                    CStrSQL(sCognome) & ", " &
                    CStrSQL(NTSCStr(CessionarioCommittente.DatiAnagrafici.Anagrafica.Titolo)) & "," &
                    CStrSQL(NTSCStr(CessionarioCommittente.DatiAnagrafici.Anagrafica.CodEORI)) & ", " &
                    CStrSQL(NTSCStr(CessionarioCommittente.Sede.Indirizzo)) & ", " &
                    CStrSQL(NTSCStr(CessionarioCommittente.Sede.NumeroCivico)) & ", " &
                    CStrSQL(NTSCStr(CessionarioCommittente.Sede.CAP)) & ", " &
                    CStrSQL(NTSCStr(CessionarioCommittente.Sede.Comune)) & ", " &
                    CStrSQL(NTSCStr(CessionarioCommittente.Sede.Provincia)) & ", " &
                    CStrSQL(NTSCStr(CessionarioCommittente.Sede.Nazione)) & ", " &
                    CStrSQL(sRiferimentoAmministrazione) & ", " &
                    CStrSQL(sClientePrivato) & ", " &
                    CStrSQL(sIndirizzoPecCliPriv) & ", " &
                    CStrSQL(sStabOrgIndirizzo) & ", " &
                    CStrSQL(sStabOrgNumeroCivico) & ", " &
                    CStrSQL(sStabOrgCAP) & ", " &
                    CStrSQL(sStabOrgComune) & ", " &
                    CStrSQL(sStabOrgProvincia) & ", " &
                    CStrSQL(sStabOrgNazione) & ", " &
                    CStrSQL(sRapprFiscIdPaese) & ", " &
                    CStrSQL(sRapprFiscIdCodice) & ", " &
                    CStrSQL(sRapprFiscDenominazione) & ", " &
                    CStrSQL(sRapprFiscNome) & ", " &
                    CStrSQL(sRapprFiscCognome) & ", " &
                    CStrSQL(docAcquistoVendita) & ")"

            ' The main row has to be written before the withholding loop below, because that loop
            ' reuses sTipoRitenuta, sImportoRitenuta, sAliquotaRitenuta and sCausalePagamento; run
            ' later, the row would carry the last withholding entry instead of the first.
            Execute(sSQL, CLE__APP.DBTIPO.MASTER, conn)

            'il bollo è nell'intestazione e non nella testata

            If CDbl(nImportoBollo) > 0 Then
                ' The marker value 2, set when no stamp amount is specified, also passes the > 0
                ' test. In that case hh_bolloindoc is set to 'S' and '2' is written to hh_xxbollo.
                ' Rows are matched on hh_Id_DatiGenerali, so the update changes nothing if no
                ' LANBERIA_FE_TestMag row carries this id yet.
                sSQL = "update LANBERIA_FE_TestMag" &
                        " set  " &
                        " hh_bolloindoc='S' , " &
                        " hh_xxbollo=" & CStrSQL(nImportoBollo) &
                        "where hh_Id_DatiGenerali=" & idDatiGenerali

                ' Runs on the same caller connection as the INSERT; if it throws, the main row has
                ' already been executed.
                Execute(sSQL, CLE__APP.DBTIPO.MASTER, conn)
            End If

            ' One row per withholding, with ID_Ritenuta numbered from 1 in array order: three
            ' entries give rows 1, 2 and 3 under the same ID_DatiGenerali, and entry 1 also
            ' appears in the main row.
            If Not FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta Is Nothing AndAlso FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.Length > 0 Then
                For indexRit As Integer = 0 To FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.Length - 1

                    ' These assignments overwrite the locals that fed the main row, which is
                    ' already written at this point.
                    sTipoRitenuta = FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta(indexRit).TipoRitenuta.ToString
                    sImportoRitenuta = CDblSQL(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta(indexRit).ImportoRitenuta)
                    sAliquotaRitenuta = CDblSQL(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta(indexRit).AliquotaRitenuta)
                    sCausalePagamento = NTSCStr(FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta(indexRit).CausalePagamento)

                    ' The amount and rate strings go in unquoted, like the numeric columns of the
                    ' main INSERT.
                    sSQL = "INSERT INTO LANBERIA_FE_DatiGenerali_Ritenuta " &
                    " (ID_DatiGenerali, ID_Ritenuta,TipoRitenuta, ImportoRitenuta, AliquotaRitenuta , causalePagamento  " &
                     " )  values (" &
                    idDatiGenerali & ", " &
                    CStr(indexRit + 1) & ", " &
                    CStrSQL(sTipoRitenuta) & ", " &
                    sImportoRitenuta & ", " &
                    sAliquotaRitenuta & "," &
                     CStrSQL(sCausalePagamento) & ")"

                    ' Each entry is a separate statement; if one fails, the Catch returns False
                    ' after the main row and any earlier withholding rows have already been
                    ' executed on conn.
                    Execute(sSQL, CLE__APP.DBTIPO.MASTER, conn)

                Next

            End If
            ' True only after the main INSERT, the optional TestMag update and every withholding
            ' row have run without exception.
            Return True

        Catch ex As Exception

            ' msg receives only the exception text, not which of the statements failed.
            msg = ex.Message

            Return False
        End Try

    End Function

#End Region


End Class
