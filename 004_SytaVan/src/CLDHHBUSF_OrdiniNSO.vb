' Links the rows of a stock document to NSO electronic orders and serves several lookups for
' electronic invoicing, supplier article codes, journal registrations and leads. CollegaOrdiniNSO
' reads the link tables and copies order data into the xx_veltadex_ columns of the detail rows.
' RigeneraAssociazioniNSO writes those columns back: it rebuilds the link rows for the document
' and recomputes each order's or_id_stato inside one transaction. Every query is built by string
' concatenation, with CLN__STD helpers formatting each value, and runs through the inherited
' OpenRecordset and Execute. Most methods wrap failures in NTSException. GetParamFE instead
' returns False.
Imports System.Security.Cryptography
Imports Lanveren.BusinessFile.Framework
Imports Lanveren.BusinessFile.IntegrazioneSdk
Imports SytaVan.Lanveren.BusinessFile.UtilityOutlook

Partial Public Class CLDHHBUSF
  Inherits CLD__BASE


  ''' <summary>
  ''' Returns the line amount of one NSO order line, found by company, sbd id, order id and line id.
  ''' </summary>
  Public Overridable Function GetImportoRiga(ByVal strDitta As String, id_sbd As Integer, id_nso As Integer, id_linea As Integer) As Decimal
    Dim strSQL As String = String.Empty
    Dim dttTemp As DataTable
    ' isnull turns a stored NULL amount into 0, so a row that exists always yields a number.
    strSQL = "Select  isnull(ol_line_extension_amount, 0) " &
              "from [dbo].[LANBERIA_NSO_Order_Line] " &
              "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                  " And ol_id_sbd = " & CLN__STD.NTSCInt(id_sbd) &
                  " And ol_id_nso = " & CLN__STD.NTSCInt(id_nso) &
                  " And ol_id_line = " & CLN__STD.NTSCInt(id_linea)
    dttTemp = OpenRecordset(strSQL)
    If Not dttTemp Is Nothing AndAlso dttTemp.Rows.Count > 0 Then
      Return dttTemp.Rows(0).Item(0)
    Else
      ' Nothing in a Decimal function returns 0, so the caller sees a missing line and a zero
      ' amount the same way.
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Ricollega gli ordini NSo
  ''' </summary>
  ''' <param name="strDitta">Ditta in uso</param>
  ''' <param name="strState">leggo se l'ordine è nuovo, modificato o cancellato</param>
  Public Overridable Sub RigeneraAssociazioniNSO(ByVal strDitta As String, ByVal dttEC_NSO As DataTable, ByVal strState As String, ByRef dttET As DataTable, ByRef dttEC As DataTable)
    Dim strSQL As String = String.Empty
    Dim cnPiattaforma As Common.DbConnection = Nothing
    Dim dttTemp As DataTable = Nothing
    Dim statoOrdine As Integer = 0
    Try
      ' With no detail table nothing happens: no connection is opened and no link is touched.
      If Not dttEC Is Nothing Then
        ' Every statement below, reads included, goes through this one connection and transaction,
        ' so the state queries see the links inserted just before they run.
        cnPiattaforma = ApriDB()
        ApriTrans(cnPiattaforma)


        'DELETE DA LANBERIA_NSO_OrderMovord
        strSQL = "DELETE LANBERIA_NSO_OrderMovord " &
        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
        "       And ot_tipork = " & CLN__STD.CStrSQL(dttET.Rows(0)("et_tipork").ToString) & _
        "       And ot_anno = " & CLN__STD.NTSCInt(dttET.Rows(0)("et_anno")) & _
        "       And ot_serie = " & CLN__STD.CStrSQL(dttET.Rows(0)("et_serie").ToString) & _
        "       And ot_numord = " & CLN__STD.NTSCInt(dttET.Rows(0)("et_numdoc"))
        Execute(strSQL, , cnPiattaforma)

        'DELETE DA LANBERIA_NSO_OrderLineMovord
        strSQL = "DELETE LANBERIA_NSO_OrderLineMovord " &
        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
        "       And olt_tipork = " & CLN__STD.CStrSQL(dttET.Rows(0)("et_tipork").ToString) & _
        "       And olt_anno = " & CLN__STD.NTSCInt(dttET.Rows(0)("et_anno")) & _
        "       And olt_serie = " & CLN__STD.CStrSQL(dttET.Rows(0)("et_serie").ToString) & _
        "       And olt_numord = " & CLN__STD.NTSCInt(dttET.Rows(0)("et_numdoc"))
        Execute(strSQL, , cnPiattaforma)

        ' For state "D" the inserts and the fulfilment update are skipped, so the document ends
        ' with no links.
        If strState <> "D" Then
          ' xx_veltadex_id_linea is read for each selected row without a column check, so dttEC
          ' must contain that column here.
          For Each r As DataRow In dttEC.Select("xx_veltadex_id_nso <> 0")

            strSQL = "INSERT INTO LANBERIA_NSO_OrderMovord " &
                       "([codditt], [ot_id_nso], [ot_id_sbd], [ot_tipork], [ot_anno], " &
                            "[ot_serie], [ot_numord], [ot_riga]) " &
                         "VALUES ( " &
                                    CLN__STD.CStrSQL(strDitta) & ", " &
                                    CLN__STD.NTSCInt(r("xx_veltadex_id_nso")) & ", " &
                                     CLN__STD.NTSCInt(r("xx_veltadex_id_sbd")) & ", " &
                                     CLN__STD.CStrSQL(r("ec_tipork").ToString) & ", " &
                                     CLN__STD.NTSCInt(r("ec_anno")) & ", " &
                                     CLN__STD.CStrSQL(r("ec_serie").ToString) & ", " &
                                     CLN__STD.NTSCInt(r("ec_numdoc")) & ", " &
                                     CLN__STD.NTSCInt(r("ec_riga")) &
                                        " )"
            Execute(strSQL, , cnPiattaforma)

            ' A line-level link is written only when the row carries a positive order line id.
            ' Otherwise the row is linked to the order header only.
            If CLN__STD.NTSCInt(r("xx_veltadex_id_linea")) > 0 Then
              strSQL = "INSERT INTO [dbo].[LANBERIA_NSO_OrderLineMovord] " &
                "([codditt],[olt_id_nso] ,[olt_id_line],[olt_id_sbd],[olt_tipork],[olt_anno],[olt_serie],[olt_numord] ,[olt_riga]) " &
                "VALUES ( " &
                  CLN__STD.CStrSQL(strDitta) & ", " &
                                CLN__STD.NTSCInt(r("xx_veltadex_id_nso")) & ", " &
                                CLN__STD.NTSCInt(r("xx_veltadex_id_linea")) & ", " &
                                CLN__STD.NTSCInt(r("xx_veltadex_id_sbd")) & ", " &
                                CLN__STD.CStrSQL(r("ec_tipork").ToString) & ", " &
                                CLN__STD.NTSCInt(r("ec_anno")) & ", " &
                                CLN__STD.CStrSQL(r("ec_serie").ToString) & ", " &
                                CLN__STD.NTSCInt(r("ec_numdoc")) & ", " &
                                CLN__STD.NTSCInt(r("ec_riga")) &
                                " )"
              Execute(strSQL, , cnPiattaforma)
            End If
          Next

          ' This runs after all inserts, so each sum already includes the rows just linked. When
          ' several rows share one order, its state is computed again with the same result.
          For Each r As DataRow In dttEC.Select("ISNULL(xx_veltadex_id_nso,0) <> 0")
            statoOrdine = 0
            ' The sum covers the movord rows of every document linked to the order, not only this
            ' one, and is compared with the order's tax-exclusive total.
            strSQL = "Select or_id_nso, or_id_sbd, or_tax_exclusive_amountt As or_amount, SUM(mo_valoremm) As mo_valore_evaso " &
                     " FROM     LANBERIA_NSO_Order O  " &
                     "  INNER JOIN LANBERIA_NSO_OrderMovord M On O.codditt=M.codditt And or_id_nso=ot_id_nso And or_id_sbd=ot_id_sbd  " &
                     "  INNER JOIN movord I On M.codditt=I.codditt And ot_tipork=mo_tipork And ot_anno=mo_anno And ot_serie=mo_serie And ot_numord=mo_numord And ot_riga = mo_riga  " &
                     " WHERE ot_id_nso=" & CLN__STD.NTSCInt(r("xx_veltadex_id_nso")) &
                     " And ot_id_sbd=" & CLN__STD.NTSCInt(r("xx_veltadex_id_sbd")) &
                     " GROUP BY or_id_nso, or_id_sbd, or_tax_exclusive_amountt"
            dttTemp = OpenRecordset(strSQL, , cnPiattaforma)

            ' If no linked movord row is found, the order's state is left unchanged.
            If dttTemp.Rows.Count > 0 Then
              ' Example: orders worth 1000 with 1000 or more evaded give 3. If only 600 is evaded,
              ' the result is 2.
              If CLN__STD.NTSCDec(dttTemp.Rows(0)("mo_valore_evaso")) >= CLN__STD.NTSCDec(dttTemp.Rows(0)("or_amount")) Then
                statoOrdine = 3
              Else
                statoOrdine = 2
              End If
              ' At this point statoOrdine is always 2 or 3, so the update always runs.
              If statoOrdine > 0 Then
                strSQL = "UPDATE LANBERIA_NSO_Order " &
                         "Set or_id_stato = " & statoOrdine &
                         " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " And or_id_nso = " & CLN__STD.NTSCInt(dttTemp.Rows(0)("or_id_nso")) & _
                             " And or_id_sbd = " & CLN__STD.NTSCInt(dttTemp.Rows(0)("or_id_sbd"))
                Execute(strSQL, , cnPiattaforma)
              End If
            End If
          Next
        End If
        ' Each nonzero order listed in dttEC_NSO is checked against the rebuilt links, so orders
        ' that lost their links from this document also get a new state.
        If Not dttEC_NSO Is Nothing Then
          For Each r As DataRow In dttEC_NSO.Rows
            If CLN__STD.NTSCInt(r("xx_veltadex_id_nso")) <> 0 Then
              statoOrdine = 0
              strSQL = "Select * FROM LANBERIA_NSO_OrderMovord WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " And ot_id_nso = " & CLN__STD.NTSCInt(r("xx_veltadex_id_nso")) & " And ot_id_sbd = " & CLN__STD.NTSCInt(r("xx_veltadex_id_sbd"))
              dttTemp = OpenRecordset(strSQL, , cnPiattaforma)
              ' No document links the order any more, so it gets state 1.
              If dttTemp.Rows.Count = 0 Then
                statoOrdine = 1
              Else
                ' Another document still links the order, but none of the current rows do, so it
                ' gets state 2. If a current row still links the order, statoOrdine stays 0 and
                ' the state set by the earlier loop is kept.
                If dttEC.Select("xx_veltadex_id_nso = " & CLN__STD.NTSCInt(r("xx_veltadex_id_nso")) & " And xx_veltadex_id_sbd = " & CLN__STD.NTSCInt(r("xx_veltadex_id_sbd"))).Length = 0 Then
                  statoOrdine = 2 'vuol dire che è stato SOLO SCOLLEGATO da RIGHE documenti (cancellazione SOLO documento )
                End If
              End If
              If statoOrdine > 0 Then
                strSQL = "UPDATE LANBERIA_NSO_Order " &
                       "Set or_id_stato = " & statoOrdine & _
                         " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " And or_id_nso = " & CLN__STD.NTSCInt(r("xx_veltadex_id_nso")) & _
                             " And or_id_sbd = " & CLN__STD.NTSCInt(r("xx_veltadex_id_sbd"))
                Execute(strSQL, , cnPiattaforma)
              End If
            End If
          Next

        End If
        If strState = "D" Or strState = "N" Then
          Execute(strSQL, , cnPiattaforma)
        End If
        ' The deletes, inserts and state updates are committed together here.
        ChiudiTrans()
      End If
    Catch ex As Exception
      ' Any failure rolls back the whole transaction, so the deleted links come back.
      If Me.IsInTrans Then Me.AnnullaTrans()
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
    Finally
      ' The connection is closed whether or not the transaction succeeded.
      If Not cnPiattaforma Is Nothing Then cnPiattaforma.Close()
    End Try
  End Sub
  ''' <summary>
  ''' Fills the xx_veltadex_ columns of each detail row from the NSO order linked to that row of the
  ''' document that dttET identifies.
  ''' </summary>
  Public Overridable Sub CollegaOrdiniNSO(ByVal strDitta As String, ByRef dttET As DataTable, ByRef dttEC As DataTable)
    Dim strSQL As String = String.Empty
    Dim dttTemp As DataTable = Nothing
    Dim righe() As DataRow = Nothing
    Dim strJoin As String = String.Empty

    Try
      ' Both tables must have rows, because the document key comes from row 0 of dttET.
      If Not dttEC Is Nothing AndAlso dttEC.Rows.Count > 0 AndAlso Not dttET Is Nothing AndAlso dttET.Rows.Count > 0 Then
        ' Each header link of the document gives one row, joined to its order. The CUP and
        ' CONVENZIONE references are left-joined, so a missing reference yields a null dr_id, and
        ' several references of one type yield several rows for the same document row.
        strJoin = "Select ML.*, M.*, O.*, A.dr_id As dr_id_cup, A2.dr_id As dr_id_conv " &
                 "FROM     LANBERIA_NSO_OrderMovord M " &
                 "    INNER JOIN  " &
                 "     LANBERIA_NSO_Order O On M.codditt=O.codditt And ot_id_nso = or_id_nso And ot_id_sbd = or_id_sbd  " &
                 "    LEFT JOIN " &
                 "    (Select * FROM LANBERIA_NSO_AdditionalDocumentReference WHERE dr_document_type = 'CUP') A ON M.codditt = A.codditt and M.ot_id_nso = A.dr_id_nso and M.ot_id_sbd = A.dr_id_sbd " &
                 "    LEFT JOIN  " &
                 "    (SELECT * FROM LANBERIA_NSO_AdditionalDocumentReference WHERE dr_document_type = 'CONVENZIONE') A2 ON M.codditt = A2.codditt and M.ot_id_nso = A2.dr_id_nso and M.ot_id_sbd = A2.dr_id_sbd  " &
                 "    LEFT JOIN " &
                 " LANBERIA_NSO_OrderLineMovord ML " &
                 "    on M.codditt=ML.codditt and M.ot_id_nso=ML.olt_id_nso and M.ot_id_sbd=ML.olt_id_sbd and  M.ot_riga=  Ml.olt_riga" &
                 "    and M.ot_tipork=ML.olt_tipork and M.ot_anno=ML.olt_anno and M.ot_serie=ML.olt_serie and M.ot_numord=ML.olt_numord" &
                 " WHERE M.codditt = " & CLN__STD.CStrSQL(strDitta) &
                 "       AND ot_tipork = " & CLN__STD.CStrSQL(dttET.Rows(0)("et_tipork").ToString) &
                 "       AND ot_anno = " & CLN__STD.NTSCInt(dttET.Rows(0)("et_anno")) &
                 "       AND ot_serie = " & CLN__STD.CStrSQL(dttET.Rows(0)("et_serie").ToString) &
                 "       AND ot_numord = " & CLN__STD.NTSCInt(dttET.Rows(0)("et_numdoc"))
        ' This read uses the default connection, outside any transaction.
        dttTemp = OpenRecordset(strJoin)
        ' When the document has no links at all, the rows keep whatever xx_veltadex_ values they
        ' already hold. Only a row that finds no match is reset to 0.
        If dttTemp.Rows.Count > 0 Then
          For Each r As DataRow In dttEC.Rows
            ' Rows are matched by row number only, since the query is already limited to this
            ' document. When several rows match, the first is used.
            righe = dttTemp.Select(String.Format("ot_riga = {0}", CLN__STD.NTSCInt(r("ec_riga"))))
            If righe.Length > 0 Then
              r("xx_veltadex_id_nso") = righe(0)("or_id_nso")
              r("xx_veltadex_id_sbd") = righe(0)("or_id_sbd")
              r("xx_veltadex_id") = righe(0)("or_id")
              r("xx_veltadex_issue_date") = righe(0)("or_issue_date")
              r("xx_veltadex_endpoint_id") = righe(0)("or_buyer_customer_party_endpoint_id")
              r("xx_veltadex_reference_id") = righe(0)("or_originator_document_reference_id")
              r("xx_veltadex_additional_id_cup") = righe(0)("dr_id_cup")
              r("xx_veltadex_additional_id_conv") = righe(0)("dr_id_conv")
              r("xx_veltadex_contract_id") = righe(0)("or_contract_id")
              ' The copied order total is the same amount RigeneraAssociazioniNSO compares with
              ' the evaded value.
              r("xx_veltadex_tax_exclusive_amountt") = righe(0)("or_tax_exclusive_amountt")
              ' xx_veltadex_id_linea is optional in the detail table, so it is filled only when the
              ' caller defined it.
              If dttEC.Columns.Contains("xx_veltadex_id_linea") Then
                ' When there is no line-level link, the left join gives a null olt_id_line.
                r("xx_veltadex_id_linea") = righe(0)("olt_id_line")
              End If
            Else
              ' Only the two ids are cleared. The other xx_veltadex_ fields keep their previous
              ' values, and callers test xx_veltadex_id_nso to know whether a row is linked.
              r("xx_veltadex_id_nso") = 0
              r("xx_veltadex_id_sbd") = 0
            End If
          Next
        End If
      End If
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
    End Try
  End Sub

  ''' <summary>
  ''' proc per controllare se un ramo è utilizzato nei report personalizzati
  ''' </summary>
  Public Overridable Function UsaRamoReportPers(ByVal nomeRamo As String) As Boolean
    Dim ret As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT COUNT(*) FROM REGPROP WHERE rp_liv1=" & CLN__STD.CStrSQL(nomeRamo)
      ' The query runs on the DBPRC database. COUNT(*) always returns a row, so Rows(0) exists.
      ret = CLN__STD.NTSCInt(OpenRecordset(strSQL, CLE__APP.DBTIPO.DBPRC).Rows(0)(0)) > 0
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
    End Try
    Return ret
  End Function


  ''' <summary>
  ''' Reads one electronic-invoicing parameter by company and code and returns its value,
  ''' description and group through the ByRef arguments.
  ''' </summary>
  Public Overridable Function GetParamFE(strDitta As String, intAnno As Integer, strCodice As String, ByRef strValore As String, ByRef strDescrizione As String, ByRef strGruppo As String) As Boolean
    Dim strSQL As String = ""
    Dim dttTemp As DataTable = Nothing
    Try
      ' The outputs are cleared first, so on any failure the caller gets empty strings.
      strValore = ""
      strDescrizione = ""
      strGruppo = ""
      strSQL = "select * from [LANBERIA_FE_Parametri] where codditt=" & CLN__STD.CStrSQL(strDitta) & " and hh_codice=" & CLN__STD.CStrSQL(strCodice)
      dttTemp = OpenRecordset(strSQL)
      ' When no parameter row exists, Rows(0) throws and the method returns False.
      strValore = dttTemp.Rows(0).Item("hh_valore").ToString
      strDescrizione = dttTemp.Rows(0).Item("hh_descrizione").ToString
      strGruppo = dttTemp.Rows(0).Item("hh_gruppo").ToString
      Return True
    Catch ex As Exception
      ' Errors are not rethrown here, unlike the other methods, so a missing parameter and a
      ' database error both just give False.
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Returns the supplier's own code for an article, given the supplier account, or an empty string
  ''' if none is recorded.
  ''' </summary>
  Public Overridable Function GetCodiceArticoloFornitore(codditt As String, _codar As String, _contoFornitore As Integer) As String
    Dim strSQL As String = ""
    Dim dttTemp As DataTable = Nothing
    Try
      ' With several matches the query has no ordering, so which code TOP 1 returns is up to the
      ' database.
      strSQL = "select top 1 caf_codarfo from codarfo " &
         "  where  codditt=" & CLN__STD.CStrSQL(codditt) & " And caf_codart=" & CLN__STD.CStrSQL(_codar) & " and caf_conto= " & CLN__STD.NTSCInt(_contoFornitore)
      dttTemp = OpenRecordset(strSQL)
      If dttTemp.Rows.Count > 0 Then
        Return CLN__STD.NTSCStr(dttTemp.Rows(0).Item(0))
      Else
        Return ""
      End If
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
    End Try

  End Function

  ''' <summary>
  ''' Returns the distinct customer and supplier accounts used in the journal registration with the
  ''' given date and number.
  ''' </summary>
  Public Overridable Function PrimaNota_GetClientiFornitori(codditt As String, datReg As DateTime,
                                                            numReg As Integer) As DataTable
    Dim strSQL As String = ""
    Try
      ' DISTINCT gives one row per account even when the account appears on several journal lines.
      ' Accounts whose type is neither C nor F are excluded.
      strSQL = "SELECT DISTINCT A.an_conto " &
               "FROM prinot P JOIN anagra A ON P.pn_conto = A.an_conto AND P.codditt = A.codditt " &
               "WHERE P.codditt=" & CLN__STD.CStrSQL(codditt) &
               " AND P.pn_datreg=" & CLN__STD.CDataSQL(datReg) &
               " AND P.pn_numreg=" & numReg &
               " AND (A.an_tipo='C' OR A.an_tipo='F')"
      Return OpenRecordset(strSQL)
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Returns the process id of the electronic invoice tied to a journal registration, or 0 when
  ''' there is none.
  ''' </summary>
  Public Overridable Function WorkFlow_GetByRegistrazione(codditt As String, datReg As DateTime, numReg As Integer) As Integer
    Dim strSQL As String = ""
    Try
      ' A null process id becomes 0, so 0 means either no invoice or an invoice without a process.
      strSQL = "SELECT DISTINCT isnull(ie_idproces, 0)  as ie_idproces  " &
               "FROM LANBERIA_FEPA_Fatture " &
               "WHERE codditt=" & CLN__STD.CStrSQL(codditt) &
               " AND ie_datreg=" & CLN__STD.CDataSQL(datReg) &
               " AND ie_numreg=" & numReg
      Dim dtt As DataTable = OpenRecordset(strSQL)
      If Not dtt Is Nothing AndAlso dtt.Rows.Count > 0 Then
        ' If different process ids exist, only the first row returned is used.
        Return CLN__STD.NTSCInt(dtt.Rows(0)("ie_idproces"))
      Else
        Return 0
      End If
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
    End Try
  End Function

  'MODIFICA V 9.1.0 (3.8)
  'Leggo gli id dei leads

  ''' <summary>
  ''' creato per la ricerca degli id delle leads partendo dalla primanota
  ''' </summary>
  Public Overridable Function PrimaNota_GetLeads(codditt As String, datReg As DateTime, numReg As Integer, ByRef ltLeads As List(Of Integer)) As Boolean
    Dim strSQL As String = ""
    Dim dtt As DataTable = Nothing
    Dim leadId As Integer = 0
    Dim idConto As Integer = 0
    Dim idDest As Integer = 0
    Dim idContoPn As Integer = 0
    Dim isOk As Boolean = True

    Try
      ' The list passed in is always replaced, so the caller never gets back entries from before
      ' the call.
      ltLeads = New List(Of Integer)
      strSQL = "SELECT DISTINCT T.tm_conto, T.tm_coddest " &
               "FROM prinot P JOIN testmag T ON P.codditt=T.codditt AND P.pn_datreg=T.tm_datregef AND P.pn_numreg=T.tm_numregef " &
               "WHERE P.codditt=" & CLN__STD.CStrSQL(codditt) &
               " AND P.pn_datreg=" & CLN__STD.CDataSQL(datReg) &
               " AND P.pn_numreg=" & numReg
      dtt = OpenRecordset(strSQL)
      If dtt.Rows.Count > 0 Then
        ' Only the first stock document found is used for the account and destination.
        idConto = CLN__STD.NTSCInt(dtt.Rows(0)("tm_conto"))
        idDest = CLN__STD.NTSCInt(dtt.Rows(0)("tm_coddest"))
        ' Journal row 1 is taken as the registration's main account.
        strSQL = "SELECT pn_conto FROM prinot WHERE codditt=" & CLN__STD.CStrSQL(codditt) & " AND pn_datreg=" & CLN__STD.CDataSQL(datReg) & " AND pn_numreg=" & numReg & " AND pn_riga=1"
        dtt = OpenRecordset(strSQL)
        If dtt.Rows.Count > 0 Then
          idContoPn = CLN__STD.NTSCInt(dtt.Rows(0)("pn_conto"))
          If idConto <> idContoPn Then
            'Se il codice conto della prima riga della primanota non corrisponde con il codice conto della bolla
            'leggi dala primanota come se non ci fosse la bolla
            isOk = False
          End If
        End If

        ' If journal row 1 is missing, isOk stays True and the stock document's account is still
        ' used. Example: document account 1001 and row 1 account 1001 use the document's lead. If
        ' row 1 has account 2002, the lookup falls back to the journal query below.
        If isOk Then
          ' Only one lead, from ClientiFornitori_GetLeadAssociato, is returned on this path. Its
          ' False result is passed straight back.
          If Not ClientiFornitori_GetLeadAssociato(codditt, idConto, idDest, leadId) Then
            Return False
          Else
            ltLeads.Add(leadId)
            Return True
          End If
        End If
      End If

      ' Fallback: leads of every customer or supplier account on the registration.
      strSQL = "SELECT DISTINCT L.le_codlead " &
               "FROM prinot P JOIN anagra A ON P.pn_conto = A.an_conto AND P.codditt = A.codditt " &
               "JOIN leads L ON A.codditt=L.codditt AND A.an_conto=L.le_conto " &
               "WHERE P.codditt=" & CLN__STD.CStrSQL(codditt) &
               " AND P.pn_datreg=" & CLN__STD.CDataSQL(datReg) &
               " AND P.pn_numreg=" & numReg &
               " AND (A.an_tipo='C' OR A.an_tipo='F')" &
               " AND L.le_codlead<>0" &
               " AND L.le_coddest=0"
      dtt = OpenRecordset(strSQL)
      For Each rw As DataRow In dtt.Rows
        ltLeads.Add(CLN__STD.NTSCInt(rw("le_codlead")))
      Next

      ' True is returned even when no lead is found, leaving ltLeads empty.
      Return True
    Catch ex As Exception
      ' The failing SQL text goes into the error, unlike the other methods.
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
    End Try
  End Function
  'FINE MODIFICA V 9.1.0 (3.8)

  'MODIFICA V 9.1.0 (3.9)
  Public Overridable Function PrimaNota_GetDocumentoDiMagazzino(codditt As String, datReg As DateTime,
                                                                numReg As Integer) As DataTable
    Dim strSQL As String = ""
    Try
      strSQL =
        "SELECT DISTINCT tm_tipork, tm_anno, tm_serie, tm_numdoc " &
        "FROM testmag WHERE codditt=" & CLN__STD.CStrSQL(codditt) &
        " AND tm_datregef=" & CLN__STD.CDataSQL(datReg) &
        " AND tm_numregef=" & numReg
      Return OpenRecordset(strSQL)
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
    End Try
  End Function
  'FINE MODIFICA V 9.1.0 (3.9)




End Class
