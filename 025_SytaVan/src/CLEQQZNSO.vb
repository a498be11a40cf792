Imports System.Data.SqlClient

''' <summary>
''' Entity of FRMQQZNSO (ZOOM ORDINI NSO): the order statuses for the filter list and the NSO
''' orders of the company (LANBERIA_NSO_Order with CUP/convention references, customer names and
''' the fulfilled amount of the linked order lines) as table CONTATTI.
''' </summary>
Public Class CLEQQZNSO
    Inherits CLE__BASE

    ''' <summary>
    ''' cod/val of the status list: -1 every order, 0 those still to fulfil (status up to 2), then
    ''' the statuses 1-4 (CLDHHBUSF.StatoNSO).
    ''' </summary>
    Public Overridable Function CaricaStatoOrdineCombo() As DataTable
        Dim dtt As New DataTable("STATI")
        dtt.Columns.Add("cod", GetType(Integer))
        dtt.Columns.Add("val", GetType(String))
        dtt.Rows.Add(-1, "Tutti")
        dtt.Rows.Add(0, "Da evadere")
        dtt.Rows.Add(1, "Inserito")
        dtt.Rows.Add(2, "Evaso parzialmente")
        dtt.Rows.Add(3, "Evaso")
        dtt.Rows.Add(4, "Chiuso a saldo")
        ' AcceptChanges marks the rows as Unchanged, so a list bound to this table does not treat
        ' them as pending additions.
        dtt.AcceptChanges()
        Return dtt
    End Function

    ''' <summary>
    ''' strWhere holds the form's conditions separated by "§"; they all apply.
    ''' </summary>
    Public Overridable Function GetDataNSO(ByVal strDitta As String, ByVal strWhere As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' The inner query is wrapped as CONTATTI so the form's conditions and the ORDER BY can
            ' use its aliases, such as dr_id_cup, or_descr_cliente and mo_totale_evaso.
            ' mo_totale_evaso sums mo_valoremm over the movord lines reached through
            ' LANBERIA_NSO_OrderMovord, and ISNULL turns it into 0 for an order with no linked
            ' lines. If an order has more than one CUP or CONVENZIONE reference, the LEFT JOIN
            ' repeats that order's row once per match.
            strSQL = "SELECT * FROM (SELECT O.codditt, O.or_id_nso, O.or_id_sbd, O.or_id_stato, O.or_id, O.or_issue_date," &
                     " O.or_originator_document_reference_id, A.dr_id AS dr_id_cup, A2.dr_id AS dr_id_conv," &
                     " O.or_buyer_customer_party_endpoint_id, O.or_conto_bus_cliente, C.an_descr1 AS or_descr_cliente," &
                     " O.or_conto_bus_intestatario_fattura, F.an_descr1 AS or_descr_conto_fatt," &
                     " O.or_tax_amount, O.or_tax_exclusive_amountt, O.or_tax_inclusive_amount, ISNULL(E.mo_totale_evaso, 0) AS mo_totale_evaso" &
                     " FROM LANBERIA_NSO_Order O" &
                     " LEFT JOIN (SELECT * FROM LANBERIA_NSO_AdditionalDocumentReference WHERE dr_document_type = 'CUP') A ON O.codditt = A.codditt AND O.or_id_nso = A.dr_id_nso AND O.or_id_sbd = A.dr_id_sbd" &
                     " LEFT JOIN (SELECT * FROM LANBERIA_NSO_AdditionalDocumentReference WHERE dr_document_type = 'CONVENZIONE') A2 ON O.codditt = A2.codditt AND O.or_id_nso = A2.dr_id_nso AND O.or_id_sbd = A2.dr_id_sbd" &
                     " LEFT JOIN anagra C ON O.codditt = C.codditt AND O.or_conto_bus_cliente = C.an_conto" &
                     " LEFT JOIN anagra F ON O.codditt = F.codditt AND O.or_conto_bus_intestatario_fattura = F.an_conto" &
                     " LEFT JOIN (SELECT M.codditt, M.ot_id_nso, M.ot_id_sbd, SUM(I.mo_valoremm) AS mo_totale_evaso" &
                     "   FROM LANBERIA_NSO_OrderMovord M INNER JOIN movord I ON M.codditt = I.codditt AND M.ot_tipork = I.mo_tipork AND M.ot_anno = I.mo_anno" &
                     "   AND M.ot_serie = I.mo_serie AND M.ot_numord = I.mo_numord AND M.ot_riga = I.mo_riga" &
                     "   GROUP BY M.codditt, M.ot_id_nso, M.ot_id_sbd) E ON O.codditt = E.codditt AND O.or_id_nso = E.ot_id_nso AND O.or_id_sbd = E.ot_id_sbd" &
                     ") CONTATTI WHERE codditt = @ditta"
            ' Each piece is appended as raw SQL inside its own parentheses, so an OR inside one
            ' condition stays within it. For example "a=1 OR b=2§c=3" appends " AND (a=1 OR b=2)
            ' AND (c=3)". Blank pieces, such as those from a trailing "§", add nothing.
            For Each strCond As String In NTSCStr(strWhere).Split("§"c)
                If strCond.Trim <> "" Then strSQL &= " AND (" & strCond & ")"
            Next
            ' Newest issue date comes first, and or_id orders the rows that share a date.
            strSQL &= " ORDER BY or_issue_date DESC, or_id"

            Dim dtt As New DataTable("CONTATTI")
            Using dbConn As SqlConnection = CType(ocldBase.ApriDB(CLE__APP.DBTIPO.DBAZI), SqlConnection)
                Using cmd As New SqlCommand(strSQL, dbConn)
                    ' The company code goes in as a parameter, while the form's conditions are
                    ' spliced into the text.
                    cmd.Parameters.AddWithValue("@ditta", strDitta)
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dtt)
                    End Using
                End Using
            End Using

            ' ds is ByRef, so a caller passing Nothing receives a new DataSet. Any earlier
            ' CONTATTI table is removed first, because adding a second table with the same name to
            ' the collection throws.
            If ds Is Nothing Then ds = New DataSet
            If ds.Tables.Contains("CONTATTI") Then ds.Tables.Remove("CONTATTI")
            ds.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            ' The SQL built so far is handed to GestErr together with the exception. An error
            ' during the query leaves ds unchanged.
            GestErr(ex, Me, strSQL)
            Return False
        End Try
    End Function

End Class
