' Supports registering incoming invoices in the ledger by reading supplier, payment and VAT-model
' data through the inherited OpenRecordset and Execute helpers. PrimaNota_GetDettPagamento fills
' three caller-supplied tables: the supplier row with its payment code, a default payment row, and
' the invoice's payment detail rows with bank coordinates. It then returns one letter telling
' which source should drive the due dates. The other methods are independent single lookups or
' updates: undoing an invoice's registration link, testing a model's causale, building a
' reverse-charge VAT key, and choosing a registration date that does not fall before the last VAT
' movement in the same register and year. No call order is needed between them.
Imports System.Data
Imports BusinessFile.ModelliBase
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports System.IO
Imports System.Xml
Imports Microsoft.Office.Interop

Imports BusinessFile.ModelliBase.Utility
Imports Outlook = Microsoft.Office.Interop.Outlook

Imports Lanveren.BusinessFile.IntegrazioneSDK
Imports Lanveren.BusinessFile.Framework
Imports Lanveren.BusinessFile.Models
Imports Lanveren.BusinessFile.ProtocolloInformatizato


Imports Lanveren.BusinessFile.UtilityOutlook
Imports ZalvoLia
Imports Lanveren.BusinessFile.GestoreBF


Partial Public Class CLDHHBUSF
    Inherits CLD__BASE


    ''' <summary>
    ''' Funzione di caricamento dettaglio pagamento + tabella pagamento della ditta e del pagamento Default
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="nConto"></param>
    ''' <param name="nCodPagDefault"></param>
    ''' <param name="strCalcoloScad"></param>
    ''' <param name="idDatiGenerali"></param>
    ''' <param name="dttPagam"></param>
    ''' <param name="dttTabPagaF"></param>
    ''' <param name="dttTabPagaD"></param>
    ''' <param name="msg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function PrimaNota_GetDettPagamento(ByVal codditt As String,
                                                           ByVal nConto As Integer,
                                                           ByVal nCodPagDefault As Integer,
                                                           ByVal strCalcoloScad As String,
                                                           ByVal idDatiGenerali As Integer,
                                                           ByRef dttPagam As DataTable, ByRef dttTabPagaF As DataTable, ByRef dttTabPagaD As DataTable, ByRef msg As String) As String
        Dim sSQL As String
        Dim strUsaPagam As String = String.Empty

        Dim dtModPagam As DataTable = Nothing
        ' Only the value "S", read from an_profes of the supplier row, skips the choice of payment
        ' source further down; every other value, including this default, lets the choice run.
        Dim strUsaAnagrafica As String = "N"

        ' Any exception stores its message in msg and returns whatever letter had been chosen so
        ' far, which is normally the empty string because the choice happens last.
        Try
            ''CODICE RELATIVO ALLA VALORIZZAZIONE DEL CALCOLO DEL PAGAMENTO DELLE FATTURA PASSIVA 

            sSQL = "select an_codbanc,an_prefiban, an_cin, an_abi, an_cab, an_rifriba, an_banc1, an_banc2, an_mesees1, an_mesees2, an_giofiss, an_profes, P.*  " & _
                   "from     anagra A    left join    tabpaga P on A.an_codpag = P.tb_codpaga " & _
                   "where codditt = " & CLN__STD.CStrSQL(codditt) & " and an_conto = " & nConto

            ' The left join keeps the supplier row even when an_codpag matches no payment code; in
            ' that case the P.* columns come back empty. Only the first row of this table is ever
            ' read below.
            dttTabPagaF = OpenRecordset(sSQL)
            If (dttTabPagaF.Rows.Count > 0) Then
                strUsaAnagrafica = dttTabPagaF.Rows(0)("an_profes").ToString()
            End If


            ' The blank an_ columns give the default payment row the same banking columns as the
            ' supplier row, so the supplier's bank data can be copied into it.
            sSQL = "select '' as an_codbanc,'' AS an_prefiban, '' AS an_cin, '' AS an_abi, '' AS an_cab, '' AS an_rifriba, '' AS an_banc1, '' AS an_banc2, '' AS an_mesees1, '' AS an_mesees2, '' AS an_giofiss,*  " & _
                   "from     tabpaga " & _
                   " where tb_codpaga = " & nCodPagDefault

            dttTabPagaD = OpenRecordset(sSQL)
            ' The copy needs both a default payment row and a supplier row. Only bank coordinates
            ' are copied; an_mesees1, an_mesees2 and an_giofiss stay blank in the default row.
            If (dttTabPagaD.Rows.Count > 0 AndAlso dttTabPagaF.Rows.Count > 0) Then
                'LEGGO I CAMPI SNDA DELLA TAB PAGAMENTO DI BF
                dttTabPagaD.Rows(0)("an_prefiban") = dttTabPagaF.Rows(0)("an_prefiban")
                dttTabPagaD.Rows(0)("an_cin") = dttTabPagaF.Rows(0)("an_cin")
                dttTabPagaD.Rows(0)("an_abi") = dttTabPagaF.Rows(0)("an_abi")
                dttTabPagaD.Rows(0)("an_cab") = dttTabPagaF.Rows(0)("an_cab")
                dttTabPagaD.Rows(0)("an_rifriba") = dttTabPagaF.Rows(0)("an_rifriba")
                dttTabPagaD.Rows(0)("an_banc1") = dttTabPagaF.Rows(0)("an_banc1")
                dttTabPagaD.Rows(0)("an_banc2") = dttTabPagaF.Rows(0)("an_banc2")
                dttTabPagaD.Rows(0)("an_codbanc") = dttTabPagaF.Rows(0)("an_codbanc")

            End If

            ' The extra zero and blank columns are placeholders that the loop below fills for each
            ' detail row in memory; nothing here is written back to the database.
            sSQL = "select *," & _
                                " 0 as CodicePagamentoBus," & _
                                " 0 as TipoPagamento," & _
                                " 0 as SottotipoPagamento," & _
                                " 0 as TipoPagDefault," & _
                                " 0 as SottotipoPagDefault,  " & _
                                "     '' as PrefIban, '' as Cin, '' as Abi, '' as Cab, '' as ContoCorrente, '' as Banc1, '' as Banc2 ,'' as codbanc " & _
                   "from     LANBERIA_FE_DettPagamento D  " & _
                   "where D.ID_DatiGenerali = " & idDatiGenerali

            dttPagam = OpenRecordset(sSQL)
            If dttPagam.Rows.Count > 0 Then
                For Each dr As DataRow In dttPagam.Rows
                    ' Maps the invoice's payment-mode code to a type and subtype; only the first
                    ' matching mapping row is used.
                    sSQL = "select *  " & _
                            "from     LANBERIA_FEPA_Map_ModalitaPagamento  " & _
                            "where ModalitaPagamentoFP = " & CLN__STD.CStrSQL(dr("ModalitaPagamento").ToString()) & " order by ModalitaPagamentoFP"
                    dtModPagam = OpenRecordset(sSQL)

                    If (dtModPagam.Rows.Count > 0) Then

                        ' Both the working type/subtype and the "default" copies start from the
                        ' mapping, so the default copies keep the mapped values even if the
                        ' no-IBAN branch later overwrites the working ones.
                        dr("TipoPagamento") = dtModPagam.Rows(0)("ID_TipoPagamentoFP")
                        dr("SottotipoPagamento") = dtModPagam.Rows(0)("ID_SottotipoPagamentoFP")
                        dr("TipoPagDefault") = dtModPagam.Rows(0)("ID_TipoPagamentoFP")
                        dr("SottotipoPagDefault") = dtModPagam.Rows(0)("ID_SottotipoPagamentoFP")

                        ' The supplier's payment code is adopted only when its tb_tippaga and
                        ' tb_codstpg equal the mapped type and subtype; otherwise
                        ' CodicePagamentoBus stays 0.
                        If dttTabPagaF.Rows.Count > 0 AndAlso (CLN__STD.NTSCInt(dr("TipoPagamento")) = CLN__STD.NTSCInt(dttTabPagaF.Rows(0).Item("tb_tippaga")) And
                                CLN__STD.NTSCInt(dr("SottotipoPagamento")) = CLN__STD.NTSCInt(dttTabPagaF.Rows(0).Item("tb_codstpg"))) Then

                            dr("CodicePagamentoBus") = dttTabPagaF.Rows(0)("tb_codpaga")

                        End If

                    End If


                    ' Splits the bank name across two 40-character slots. For example, 50
                    ' characters give Banc1 characters 0-39 and Banc2 the last 10. 95 characters
                    ' give Banc2 characters 40-79 and drop the last 15. A name of 40 characters or
                    ' fewer leaves Banc2 blank.
                    If dr("IstitutoFinanziario").ToString().Length <= 40 Then

                        dr("Banc1") = dr("IstitutoFinanziario").ToString()

                    Else

                        dr("Banc1") = dr("IstitutoFinanziario").ToString().Substring(0, 40)

                        If dr("IstitutoFinanziario").ToString().Length <= 80 Then
                            dr("Banc2") = dr("IstitutoFinanziario").ToString().Substring(40)
                        Else
                            dr("Banc2") = dr("IstitutoFinanziario").ToString().Substring(40, 40)
                        End If

                    End If

                    ' An IBAN whose first two letters are IT in any case is sliced into fixed
                    ' fields: 0-3 country and check digits, 4 CIN, 5-9 ABI, 10-14 CAB, 15-26
                    ' account, which makes 27 characters. A shorter value makes Substring throw,
                    ' and the outer Catch ends the whole method. A non-IT IBAN leaves these fields
                    ' blank.
                    If (dr("IBAN").ToString().Trim() <> String.Empty) Then

                        With dr
                            If .Item("IBAN").ToString().Substring(0, 2).ToLower() = "IT".ToLower() Then
                                .Item("PrefIban") = .Item("IBAN").ToString().Substring(0, 4)
                                .Item("Cin") = .Item("IBAN").ToString().Substring(4, 1)
                                .Item("Abi") = .Item("IBAN").ToString().Substring(5, 5)
                                .Item("Cab") = .Item("IBAN").ToString().Substring(10, 5)
                                .Item("ContoCorrente") = .Item("IBAN").ToString().Substring(15, 12)

                            End If
                        End With

                    Else
                        ' Without an IBAN, the supplier's stored coordinates are used, padded to
                        ' the same widths as the IBAN slices (4, 1, 5, 5, 12). These values
                        ' overwrite the Banc1/Banc2 split done above and the mapping-based
                        ' CodicePagamentoBus.
                        If dttTabPagaF.Rows.Count > 0 Then

                            'Se non ho IBAN associo quella della tabella
                            With dr
                                .Item("PrefIban") = dttTabPagaF.Rows(0)("an_prefiban").ToString().PadRight(4)
                                .Item("Cin") = dttTabPagaF.Rows(0)("an_cin").ToString().PadRight(1)
                                .Item("Abi") = dttTabPagaF.Rows(0)("an_abi").ToString().PadRight(5)
                                .Item("Cab") = dttTabPagaF.Rows(0)("an_cab").ToString().PadRight(5)
                                .Item("Banc1") = dttTabPagaF.Rows(0)("an_banc1")
                                .Item("Banc2") = dttTabPagaF.Rows(0)("an_banc2")
                                .Item("ContoCorrente") = dttTabPagaF.Rows(0)("an_rifriba").ToString().PadRight(12)
                                .Item("CodicePagamentoBus") = CLN__STD.NTSCInt(dttTabPagaF.Rows(0).Item("tb_codpaga"))

                                ' Type and subtype are replaced only when the supplier has a
                                ' non-zero payment code; otherwise the mapped values stay.
                                If CLN__STD.NTSCInt(dttTabPagaF.Rows(0).Item("tb_codpaga")) <> 0 Then
                                    .Item("TipoPagamento") = dttTabPagaF.Rows(0)("tb_tippaga")
                                    .Item("SottotipoPagamento") = dttTabPagaF.Rows(0)("tb_codstpg")
                                End If
                                .Item("codBanc") = dttTabPagaF.Rows(0)("an_codBanc")
                            End With
                        End If

                    End If
                    ' Commits the in-memory edits so the table reports no pending changes to the
                    ' caller.
                    dttPagam.AcceptChanges()
                Next
            End If

            ' strCalcoloScad lists sources in priority order, and the first one that qualifies
            ' wins. X means the first detail row has a due date other than 01/01/1900, F means a
            ' non-zero supplier payment code, and D means a non-zero default payment code. For
            ' example, "FXD" with a supplier code of 0 and a dated first detail row returns "X".
            ' An unknown code, or no source that qualifies, leaves the result empty.
            If strUsaAnagrafica <> "S" Then
                ''AGGIUNTA LOGICA PER LA VALORIRAZIONE DEL CODICE PAGAMENTO DELLA TABELLA PAGAMENTI BUSINESS FILE


                '' E SE NULL LO LEGGO DALLA TAB PAGAMENTI DI BF CON LA PRIORITA'
                Select Case strCalcoloScad
                    Case "XFD"
                        'PAGAMENTO DI BF ASSOCIATa A QUELLO DELL XML SE NULL DI BF DA ANAGRAFICA
                        'SE NULL DI BF DA TAB PAGAMENTI

                        If dttPagam.Rows.Count > 0 AndAlso (CLN__STD.NTSCDate(dttPagam.Rows(0)("datascadenzapagamento")) <> CLN__STD.NTSCDate("01/01/1900")) Then
                            strUsaPagam = "X"
                        ElseIf dttTabPagaF.Rows.Count > 0 AndAlso CLN__STD.NTSCInt(dttTabPagaF.Rows(0).Item("tb_codpaga")) <> 0 Then
                            strUsaPagam = "F"
                        ElseIf (dttTabPagaD.Rows.Count > 0) AndAlso CLN__STD.NTSCInt(dttTabPagaD.Rows(0).Item("tb_codpaga")) <> 0 Then
                            strUsaPagam = "D"
                        End If
                    Case "FXD"
                        'PAGAMENTO DI BF DA FORNITORE SE NULL M,EMO DA BF DA TAB SCADENZE PREFINITE BUSINESFILE SE NULL  DA DA BF DA TAB PAGAMENTI 
                        'SE NULL DA BF DA TAB SCADENZE PREFINITE BUSINESS FILE
                        If dttTabPagaF.Rows.Count > 0 AndAlso CLN__STD.NTSCInt(dttTabPagaF.Rows(0).Item("tb_codpaga")) <> 0 Then
                            strUsaPagam = "F"
                        ElseIf dttPagam.Rows.Count > 0 AndAlso (CLN__STD.NTSCDate(dttPagam.Rows(0)("datascadenzapagamento")) <> CLN__STD.NTSCDate("01/01/1900")) Then
                            strUsaPagam = "X"
                        ElseIf (dttTabPagaD.Rows.Count > 0) AndAlso CLN__STD.NTSCInt(dttTabPagaD.Rows(0).Item("tb_codpaga")) <> 0 Then
                            strUsaPagam = "D"
                        End If
                    Case "XF"
                        'PAGAMENTO DI BF DA FORNITORE 
                        'SE NULL DA BF DA TAB SCADENZE PREFINITE BUSINESS FILE
                        If dttPagam.Rows.Count > 0 AndAlso (CLN__STD.NTSCDate(dttPagam.Rows(0)("datascadenzapagamento")) <> CLN__STD.NTSCDate("01/01/1900")) Then
                            strUsaPagam = "X"
                        ElseIf (dttTabPagaF.Rows.Count > 0) AndAlso CLN__STD.NTSCInt(dttTabPagaF.Rows(0).Item("tb_codpaga")) <> 0 Then
                            strUsaPagam = "F"
                        End If
                    Case "FX"
                        'PAGAMENTO DI BF DA FORNITORE 
                        'SE NULL DA BF DA TAB SCADENZE PREFINITE BUSINESS FILE DA TAB PAGAMENTI SE NULL DA TAB PAGAMENTI DEFAULT SE NULL DA SCADENZE PREFINITE
                        If (dttTabPagaF.Rows.Count > 0) AndAlso CLN__STD.NTSCInt(dttTabPagaF.Rows(0).Item("tb_codpaga")) <> 0 Then
                            strUsaPagam = "F"
                        ElseIf dttPagam.Rows.Count > 0 AndAlso (CLN__STD.NTSCDate(dttPagam.Rows(0)("datascadenzapagamento")) <> CLN__STD.NTSCDate("01/01/1900")) Then
                            strUsaPagam = "X"
                        End If
                    Case "X"
                        'PAGAMENTO DI BF DA QUELLO ARRIVATO DA XML 
                        'SE NULL DA BF DA TAB SCADENZE PREFINITE BUSINESS FILE
                        If (dttPagam.Rows.Count > 0) AndAlso CLN__STD.NTSCDate(dttPagam.Rows(0)("datascadenzapagamento")) <> CLN__STD.NTSCDate("01/01/1900") Then
                            strUsaPagam = "X"
                        End If
                    Case "F"
                        'BF TAB PAGAMENTI DI BF DA QUELLO ASSOCIATO DO NASTRI DA IMPORTARE  

                        If dttTabPagaF.Rows.Count > 0 AndAlso CLN__STD.NTSCInt(dttTabPagaF.Rows(0).Item("tb_codpaga")) <> 0 Then
                            strUsaPagam = "F"
                        End If
                    Case "D"
                        'BF TAB PAGAMENTI DI BF DA QUELLO ASSOCIATO DO SCADENZE PREFINITE BUSINEWSFILE can_prefiban
                        If (dttTabPagaD.Rows.Count > 0) AndAlso CLN__STD.NTSCInt(dttTabPagaD.Rows(0).Item("tb_codpaga")) <> 0 Then
                            strUsaPagam = "D"
                        End If

                End Select
            End If

            ' The returned letter tells the caller which of the three filled tables to use for due
            ' dates.
            Return strUsaPagam
        Catch ex As Exception
            msg = ex.Message
            Return strUsaPagam
        End Try

    End Function

    ''' <summary>
    ''' Funzione di cancellazione della registrazione visibile della parte partitario
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="strDatReg"></param>
    ''' <param name="lNumReg"></param>
    ''' <param name="strIntegr"></param>
    ''' <param name="strErrore"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function PrimaNota_CancellaRegistrazioneVisPart(ByVal codditt As String, ByVal strDatReg As String, ByVal lNumReg As Integer, ByVal strIntegr As String, ByRef strErrore As String) As Boolean
        ' 01/01/1900 serves as the empty date written back to the registration and VAT-competence
        ' date columns.
        Dim data As DateTime = Convert.ToDateTime("1900-01-01 00:00:00")
        Try
            'CANCELLA MOVIMENTO VISIBILE 
            Dim strSql As String = $"UPDATE LANBERIA_FEPA_Fatture 
                        SET ie_datreg={CLN__STD.CDataSQL(data)}
                        ,ie_numreg=0
                        ,ie_tregiva=''
                        ,ie_nregiva=0
                        ,ie_numpro=0
                        ,ie_alfpro=''
                        ,ie_dtcomiva={CLN__STD.CDataSQL(data)}
                        ,ie_escomp=0
                       WHERE ie_datreg={CLN__STD.CDataSQL(strDatReg)} 
                        AND ie_numreg={lNumReg} and codditt={CLN__STD.CStrSQL(codditt)}"

            Execute(strSql)


            ' True is returned whenever Execute does not throw, even if no invoice row matched.
            Return True

        Catch ex As Exception
            ' The full exception text, not just the message, goes back to the caller.
            strErrore = ex.ToString
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the causale linked to the company's registration model has tb_tipmov "E",
    ''' ignoring case and surrounding spaces. A missing model, another value, or any exception gives
    ''' False; only the first joined row is examined.
    ''' </summary>
    Public Function CheckCausaleReverseCharge(ByVal codditt As String, ByVal nCodModello As Integer) As Boolean
        Try
            Dim sSQL As String
            sSQL = "select tb_tipmov " &
                                 " from    LANBERIA_FEPA_ModelliRegistrazione " &
                                 "   inner join    tabcauc on tb_causale = tb_codcauc " &
                                  String.Format(" where LANBERIA_FEPA_ModelliRegistrazione.codditt = {0} and tb_codmodello = {1}", CLN__STD.CStrSQL(codditt), nCodModello)

            Dim dtMemory As DataTable = OpenRecordset(sSQL)
            If dtMemory.Rows.Count > 0 AndAlso (dtMemory.Rows(0).Item("tb_tipmov").ToUpper.Trim = "E") Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Builds a key for the reverse-charge VAT code of a model line matching nature and normative
    ''' reference. The key is the rate formatted as "000.00", then the nature padded to 2
    ''' characters, then the reference, all uppercased and trimmed. For example, rate 22, nature N6
    ''' and reference ART17 give "022.00N6ART17", with the decimal separator following the current
    ''' culture.
    ''' </summary>
    Public Function CheckKeyReverseCharge(ByVal nCodModello As Integer, ByVal natura As String, ByVal Riferimento As String) As String
        Try
            Dim Result As String = ""
            Dim sSQL As String
            sSQL = "Select  mi_aliqiva ,mi_natura,mi_rifnormativo  from  [LANBERIA_FEPA_MODELLI_IVA] " &
                                 " inner join TABCIVA On tb_codciva=LANBERIA_FEPA_MODELLI_IVA.mi_codiva " &
                                 " where   tb_revcharge<>'N'and" &
            String.Format(" mi_codmodello = {0}", nCodModello) +
            String.Format(" And mi_natura ={0} ", CLN__STD.CStrSQL(natura)) +
            String.Format(" And mi_rifnormativo ={0} ", CLN__STD.CStrSQL(Riferimento))

            Dim dtMemory As DataTable = OpenRecordset(sSQL)
            ' More than one matching line is treated as ambiguous and returns the empty key, and
            ' this second query is then never tried.
            If dtMemory.Rows.Count > 1 Then
                Return Result
            ElseIf dtMemory.Rows.Count > 0 Then
                Result = (CLN__STD.NTSCDec(dtMemory.Rows(0).Item("mi_aliqiva")).ToString("000.00") & dtMemory.Rows(0).Item("mi_natura").ToString.PadRight(2) & dtMemory.Rows(0).Item("mi_rifnormativo").ToString).ToUpper.Trim
                Return Result
            Else


                ' When nothing matches the given reference, the method retries with a blank
                ' reference, and the key then omits the reference part.
                sSQL = "Select  mi_aliqiva ,mi_natura,mi_rifnormativo  from  [LANBERIA_FEPA_MODELLI_IVA] " &
                                 " inner join TABCIVA On tb_codciva=LANBERIA_FEPA_MODELLI_IVA.mi_codiva " &
                                 " where   tb_revcharge<>'N'and" &
                   String.Format(" mi_codmodello = {0}", nCodModello) +
                   String.Format(" And mi_natura ={0} ", CLN__STD.CStrSQL(natura)) +
                   " And mi_rifnormativo =''"

                dtMemory = OpenRecordset(sSQL)
                If dtMemory.Rows.Count > 1 Then
                    Return Result
                ElseIf dtMemory.Rows.Count > 0 Then
                    Result = (CLN__STD.NTSCDec(dtMemory.Rows(0).Item("mi_aliqiva")).ToString("000.00") & dtMemory.Rows(0).Item("mi_natura").ToString.PadRight(2)).ToUpper.Trim
                    Return Result
                End If
                ' No line in either query, or any exception, gives the empty key.
                Return ""
            End If


        Catch ex As Exception
            Return ""

        End Try

    End Function


    ''' <summary>
    ''' Starts from the receipt date, or today when none is given, and pushes it later when the
    ''' model's VAT register already holds a later registration in the same year. For example,
    ''' received on the 10th with a last registration on the 20th of that month returns the 20th.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDataReg(codditt As String, strDataRicezione As String, nCodModello As Integer, ByRef msgError As String) As Date
        Dim dataRet As Date = Today
        Dim maxData As Date = Today
        Try
            ' The year used in the movement filter below comes from this date, so registrations in
            ' other years never move the result.
            If Not String.IsNullOrEmpty(strDataRicezione) Then dataRet = CLN__STD.NTSCDate(strDataRicezione)

            Dim sSQL As String = "select tb_causale, tb_tipreg, tb_numregi, tb_segnoiva " &
                                 " from    LANBERIA_FEPA_ModelliRegistrazione " &
                                 "   inner join    tabcauc on tb_causale = tb_codcauc " &
                                  String.Format(" where LANBERIA_FEPA_ModelliRegistrazione.codditt = {0} and tb_codmodello = {1}", CLN__STD.CStrSQL(codditt), nCodModello)

            Dim dtMemory As DataTable = OpenRecordset(sSQL)
            ' Without a registration model for the company, the receipt date (or today) is
            ' returned unchanged.
            If dtMemory.Rows.Count > 0 Then

                With dtMemory.Rows(0)
                    Dim nCausale As Integer = CLN__STD.NTSCInt(.Item("tb_causale"))
                    Dim nNumreg As Integer = CLN__STD.NTSCInt(.Item("tb_numregi"))
                    Dim tipoReg As String = .Item("tb_tipreg").ToString
                    Dim segnoiva As String = .Item("tb_segnoiva").ToString

                    ' Filters movements by the register type and number taken from the model's
                    ' causale, so only registrations in that same VAT register count.
                    sSQL = "SELECT max(mi_datreg) as max_datreg FROM moviva WHERE codditt = " & CLN__STD.CStrSQL(codditt) & " AND mi_tregiva = " & CLN__STD.CStrSQL(tipoReg) & " AND mi_nregiva = " & nNumreg & " AND year(mi_datreg) = " & dataRet.Year
                    dtMemory = OpenRecordset(sSQL)
                    ' An aggregate query always returns one row, so this check is true even when
                    ' no movement matched; max_datreg is then NULL.
                    If dtMemory.Rows.Count > 0 Then
                        maxData = CLN__STD.NTSCDate(dtMemory.Rows(0).Item("max_datreg"))
                    End If

                    ' The date only moves forward: a maximum earlier than the receipt date leaves
                    ' the receipt date in place.
                    If maxData.CompareTo(dataRet) > 0 Then
                        dataRet = maxData
                    End If

                End With

            End If


        Catch ex As Exception
            ' On error the message goes to msgError, and the date computed so far is still
            ' returned rather than a failure value.
            msgError = ex.Message
        End Try

        Return dataRet

    End Function

End Class
