Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Xml
Imports SytaVan.CLN__STD

''' <summary>
''' Data class of CLEQQCNSO (NSO order console): the orders and what hangs on them in the
''' LANBERIA_NSO_* tables of the ERP database (standard business document, order, lines, other
''' document references, commitment links, states, log) and the FE parameters. CLE__BASE.Init
''' loads it from BDQQCNSO by name. Written from the calls of CLEQQCNSO.
''' </summary>
Public Class CLDQQCNSO
	Inherits CLD__BASE

	''' <summary>
	''' These two namespaces are bound to the prefixes cbc and cac in Insert_NSO_XML, so each XPath
	''' there resolves against UBL elements; a node in another namespace is not found and Testo
	''' returns "" for it.
	''' </summary>
	Private Const NS_CBC As String = "urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2"
	Private Const NS_CAC As String = "urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2"

#Region "Accesso ai dati"
	''' <summary>
	''' Builds the command shared by Leggi and Esegui. The connection is cast to SqlConnection. The
	''' command joins the open transaction traDb only when traDb's connection is this same
	''' connection object, so a statement run on another connection stays outside that transaction.
	''' </summary>
	Private Function NuovoComando(ByVal strSQL As String, ByVal dbConn As DbConnection, ByVal valori() As Object) As SqlCommand
		Dim cmd As New SqlCommand(strSQL, CType(dbConn, SqlConnection))
		If traDb IsNot Nothing AndAlso traDb.Connection Is dbConn Then cmd.Transaction = CType(traDb, SqlTransaction)
		For i As Integer = 0 To valori.Length - 1
			' The position of a value in valori is its parameter number. SetParamFE, for example,
			' passes strDitta, strCodice and strValore for @p0, @p1 and @p2, even though @p2 comes
			' first in its UPDATE. A Nothing value is sent as DBNull.Value, so the parameter is
			' supplied as SQL NULL.
			cmd.Parameters.AddWithValue("@p" & i, If(valori(i), DBNull.Value))
		Next
		Return cmd
	End Function

	''' <summary>Runs a query whose values are the parameters @p0, @p1...</summary>
	Private Function Leggi(ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
		' The connection comes from ApriDB and is disposed when the read ends, whatever the
		' outcome. The command joins traDb only if that is traDb's own connection.
		Dim dtt As New DataTable
		Using dbConn As DbConnection = ApriDB()
			' The connection is opened only when it is not already open.
			If dbConn.State <> ConnectionState.Open Then dbConn.Open()
			Using cmd As SqlCommand = NuovoComando(strSQL, dbConn, valori)
				Using da As New SqlDataAdapter(cmd)
					' Fill loads every returned row into the new table. An empty result still
					' gives the columns with zero rows, which callers test with Rows.Count.
					da.Fill(dtt)
				End Using
			End Using
		End Using
		Return dtt
	End Function

	''' <summary>Runs a command whose values are the parameters @p0, @p1..., on dbConn when given.</summary>
	Private Function Esegui(ByVal dbConn As DbConnection, ByVal strSQL As String, ByVal ParamArray valori() As Object) As Integer
		' When a connection is passed, the statement runs on it and the caller keeps ownership: it
		' is neither opened nor disposed here, so it must already be open. CallSpDelete and
		' Insert_NSO_XML use this path inside their transaction.
		If dbConn IsNot Nothing Then
			Using cmd As SqlCommand = NuovoComando(strSQL, dbConn, valori)
				' The result is the number of rows affected; SetParamFE relies on a 0 here to
				' switch to an INSERT.
				Return cmd.ExecuteNonQuery()
			End Using
		End If
		' Without a connection, the statement runs on one taken from ApriDB, which is disposed
		' right after.
		Using conn As DbConnection = ApriDB()
			If conn.State <> ConnectionState.Open Then conn.Open()
			Using cmd As SqlCommand = NuovoComando(strSQL, conn, valori)
				Return cmd.ExecuteNonQuery()
			End Using
		End Using
	End Function

	''' <summary>
	''' DateTime.MinValue marks a date the source did not supply. It is written as SQL NULL rather
	''' than year 1, which lies outside the range of SQL Server's datetime type.
	''' </summary>
	Private Shared Function DataONull(ByVal d As DateTime) As Object
		If d = DateTime.MinValue Then Return DBNull.Value
		Return d
	End Function
#End Region

#Region "Parametri"
	''' <summary>
	''' The three outputs are cleared first, so a missing code or a failed query returns False with
	''' all three empty. Unlike SetParamFE, a failure here is not passed to GestErr.
	''' </summary>
	Public Overridable Function GetParamFE(ByVal strDitta As String, ByVal intAnno As Integer, ByVal strCodice As String, ByRef strValore As String, ByRef strDescrizione As String, ByRef strGruppo As String) As Boolean
		strValore = ""
		strDescrizione = ""
		strGruppo = ""
		Try
			Dim dtt As DataTable = Leggi("SELECT hh_valore, hh_descrizione, hh_gruppo FROM LANBERIA_FE_Parametri WHERE codditt = @p0 AND hh_codice = @p1", strDitta, strCodice)
			' If several rows match, only the first one is used.
			If dtt.Rows.Count = 0 Then Return False
			strValore = NTSCStr(dtt.Rows(0)("hh_valore"))
			strDescrizione = NTSCStr(dtt.Rows(0)("hh_descrizione"))
			strGruppo = NTSCStr(dtt.Rows(0)("hh_gruppo"))
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>Writes the parameter's value; a parameter not there yet is added.</summary>
	Public Overridable Function SetParamFE(ByVal strDitta As String, ByVal strCodice As String, ByRef strValore As String) As Boolean
		Try
			' The code updates first and inserts only when no row matched. An existing code is
			' overwritten in place; a new code updates 0 rows and is inserted. The INSERT writes
			' only codditt, hh_codice and hh_valore, so the description and group of a new
			' parameter get the table's default or NULL. The two statements run as separate
			' commands.
			If Esegui(Nothing, "UPDATE LANBERIA_FE_Parametri SET hh_valore = @p2 WHERE codditt = @p0 AND hh_codice = @p1", strDitta, strCodice, strValore) = 0 Then
				Esegui(Nothing, "INSERT INTO LANBERIA_FE_Parametri (codditt, hh_codice, hh_valore) VALUES (@p0, @p1, @p2)", strDitta, strCodice, strValore)
			End If
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function

	''' <summary>The highest provider document id imported for the company and provider.</summary>
	Public Overridable Function LeggiNuovoNsoIdDocProvider(ByVal codditt As String, ByVal idProvider As String, ByRef IdDocProvider As Integer) As Boolean
		Try
			' An aggregate without GROUP BY always returns one row. When the provider has no
			' orders, the value read is the NULL of MAX passed through NTSCInt. The fallback to 0
			' applies only to an empty result.
			Dim dtt As DataTable = Leggi("SELECT MAX(or_id_doc_provider) AS IdDocProvider FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_provider = @p1", codditt, idProvider)
			IdDocProvider = If(dtt.Rows.Count > 0, NTSCInt(dtt.Rows(0)("IdDocProvider")), 0)
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function
#End Region

#Region "Lettura ordini"
	''' <summary>
	''' This is the shared base of ApriOrdiniNSO and LeggiOrdiniNSO, which append the WHERE clause;
	''' CaricaOrdini then appends the ORDER BY, so the constant must end with the joins. The derived
	''' columns are: the number of references that carry an attachment; the lowest reference type
	''' and id (MIN); the ordered value as the sum of quantity times price over the linked movord
	''' lines; and the invoiced value as the sum of fulfilled quantity times price. The LEFT JOINs
	''' keep orders whose account or state is unknown, and ISNULL turns their descriptions into ''.
	''' </summary>
	Private Const SELECT_ORDINI As String =
		"SELECT O.*, ISNULL(C.an_descr1, '') AS xx_cliente, ISNULL(I.an_descr1, '') AS xx_intestatario," &
		" ISNULL(S.st_descrizione, '') AS xx_descrizione_stato, O.or_nomefile AS xx_nomefile," &
		" (SELECT COUNT(*) FROM LANBERIA_NSO_AdditionalDocumentReference A WHERE A.codditt = O.codditt AND A.dr_id_nso = O.or_id_nso AND A.dr_id_sbd = O.or_id_sbd AND A.dr_attachment IS NOT NULL) AS xx_numeroallegati," &
		" (SELECT MIN(A.dr_document_type) FROM LANBERIA_NSO_AdditionalDocumentReference A WHERE A.codditt = O.codditt AND A.dr_id_nso = O.or_id_nso AND A.dr_id_sbd = O.or_id_sbd) AS xx_tipo_reference," &
		" (SELECT MIN(A.dr_id) FROM LANBERIA_NSO_AdditionalDocumentReference A WHERE A.codditt = O.codditt AND A.dr_id_nso = O.or_id_nso AND A.dr_id_sbd = O.or_id_sbd) AS xx_reference," &
		" (SELECT ISNULL(SUM(mo_quant * mo_prezzo), 0) FROM LANBERIA_NSO_OrderMovord M INNER JOIN movord R ON M.codditt = R.codditt AND M.ot_tipork = R.mo_tipork AND M.ot_anno = R.mo_anno AND M.ot_serie = R.mo_serie AND M.ot_numord = R.mo_numord AND M.ot_riga = R.mo_riga" &
		"   WHERE M.codditt = O.codditt AND M.ot_id_nso = O.or_id_nso AND M.ot_id_sbd = O.or_id_sbd) AS xx_ordinato," &
		" (SELECT ISNULL(SUM(mo_quaeva * mo_prezzo), 0) FROM LANBERIA_NSO_OrderMovord M INNER JOIN movord R ON M.codditt = R.codditt AND M.ot_tipork = R.mo_tipork AND M.ot_anno = R.mo_anno AND M.ot_serie = R.mo_serie AND M.ot_numord = R.mo_numord AND M.ot_riga = R.mo_riga" &
		"   WHERE M.codditt = O.codditt AND M.ot_id_nso = O.or_id_nso AND M.ot_id_sbd = O.or_id_sbd) AS xx_fatturato," &
		" CASE O.or_order_type_code WHEN '220' THEN 'Ordine' WHEN '227' THEN 'Ordine di convalida' WHEN '' THEN '' ELSE O.or_order_type_code END AS xx_or_order_type_code_desc," &
		" O.or_deliveryterms_specialterms AS xx_or_deliveryterms_specialterms_desc" &
		" FROM LANBERIA_NSO_Order O" &
		" LEFT JOIN anagra C ON C.codditt = O.codditt AND C.an_conto = O.or_conto_bus_cliente" &
		" LEFT JOIN anagra I ON I.codditt = O.codditt AND I.an_conto = O.or_conto_bus_intestatario_fattura" &
		" LEFT JOIN LANBERIA_NSO_Stato S ON S.st_id_stato = O.or_id_stato"

	''' <summary>Fills table strNomeTabella of dsOut with the orders and the residual of each.</summary>
	Private Function CaricaOrdini(ByVal strNomeTabella As String, ByVal strSQL As String, ByVal valori As List(Of Object), ByRef dsOut As DataSet) As Boolean
		' The newest issue date comes first; orders with the same date appear with the higher
		' or_id_nso first.
		Dim dtt As DataTable = Leggi(strSQL & " ORDER BY O.or_issue_date DESC, O.or_id_nso DESC", valori.ToArray)
		dtt.TableName = strNomeTabella
		' xx_residuo is computed here rather than in SQL. An ordered value of 1000 with 250
		' invoiced gives 750. NTSCDec is applied to both sums before subtracting.
		dtt.Columns.Add("xx_residuo", GetType(Decimal))
		For Each dr As DataRow In dtt.Rows
			dr("xx_residuo") = NTSCDec(dr("xx_ordinato")) - NTSCDec(dr("xx_fatturato"))
		Next
		' Every column, including the computed xx_ columns, is made writable so the console can
		' edit the rows in place.
		For Each dc As DataColumn In dtt.Columns
			dc.ReadOnly = False
		Next
		' When dsOut is Nothing, a new DataSet is created and returned through ByRef. A table of
		' the same name is removed first, because Tables.Add throws DuplicateNameException on a
		' name already present; a reload therefore replaces the table.
		If dsOut Is Nothing Then dsOut = New DataSet
		If dsOut.Tables.Contains(strNomeTabella) Then dsOut.Tables.Remove(strNomeTabella)
		dsOut.Tables.Add(dtt)
		Return True
	End Function

	''' <summary>
	''' The console's filters: customer and invoice-party account ranges, issue, receipt and
	''' assignment dates (an unset date does not filter), year, CIG, issuer id, order id, provider,
	''' state (0 = all), importing and assigned user, type of the other document references.
	''' </summary>
	Public Overridable Function ApriOrdiniNSO(ByVal strDitta As String, ByVal strNomeTabella As String, ByVal daConto As Integer, ByVal finoAConto As Integer,
											  ByVal daContoEmi As Integer, ByVal finoAContoEmi As Integer, ByVal daDataEmissione As DateTime, ByVal aDataEmissione As DateTime,
											  ByVal daDataRicezione As DateTime, ByVal aDataRicezione As DateTime, ByVal anno As Integer,
											  ByVal CIG As String, ByVal IdentificativoEmittente As String, ByVal IdentificativoOrdine As String, ByVal provider As String,
											  ByVal stato As Integer, ByVal opImportazione As String, ByVal opAssegnazione As String,
											  ByVal daDataAssegnazione As DateTime, ByVal aDataAssegnazione As DateTime, ByVal TipoReferenze As String, ByRef dsOut As DataSet) As Boolean
		Try
			' The first five values are fixed as @p0 to @p4 by the WHERE below; each later filter
			' takes the next number from v.Count.
			Dim v As New List(Of Object) From {strDitta, daConto, finoAConto, daContoEmi, finoAContoEmi}
			Dim strSQL As String = SELECT_ORDINI & " WHERE O.codditt = @p0 AND O.or_conto_bus_cliente BETWEEN @p1 AND @p2 AND O.or_conto_bus_intestatario_fattura BETWEEN @p3 AND @p4"
			' filtro renumbers the "@p" in a condition to the next free index and appends the
			' value, keeping the SQL and v in step. With five values already present,
			' "O.or_provider = @p" becomes "O.or_provider = @p5", and the provider is stored in
			' v(5). Every "@p" in one condition gets the same number, so a condition can carry
			' only one value.
			Dim filtro = Sub(strCond As String, valore As Object)
							 strSQL &= " AND " & strCond.Replace("@p", "@p" & v.Count)
							 v.Add(valore)
						 End Sub
			' A date left at its empty value (1900-01-01 or before) does not filter; an order with no date
			' counts as 1900-01-01, so the console's default ranges 1900-2099 keep it.
			Dim daA = Sub(strCol As String, dDa As DateTime, dA As DateTime)
						  ' The lower bound is compared with the start of the chosen day, and the
						  ' upper bound with the start of the following day. A range ending on day
						  ' D therefore includes orders stamped at any time on D, because the test
						  ' is "< D+1".
						  If dDa > NullDate Then filtro("ISNULL(" & strCol & ", '19000101') >= @p", dDa.Date)
						  If dA > NullDate Then filtro("ISNULL(" & strCol & ", '19000101') < @p", dA.Date.AddDays(1))
					  End Sub
			daA("O.or_issue_date", daDataEmissione, aDataEmissione)
			daA("O.or_data_ricezione", daDataRicezione, aDataRicezione)
			daA("O.or_data_assegnazione", daDataAssegnazione, aDataAssegnazione)
			' The year becomes a half-open range on the issue date: year N gives ">= 1 January N"
			' and "< 1 January N+1". Orders with a NULL issue date fail both tests and drop out,
			' unlike in the ISNULL ranges above.
			If anno > 0 Then
				filtro("O.or_issue_date >= @p", New DateTime(anno, 1, 1))
				filtro("O.or_issue_date < @p", New DateTime(anno + 1, 1, 1))
			End If
			' CIG, issuer id and order id are substring matches using LIKE '%text%'. A % or _
			' typed by the user still acts as a wildcard inside the parameter. Provider, state,
			' users and reference type are exact matches.
			If CIG.Trim <> "" Then filtro("O.or_originator_document_reference_id LIKE @p", "%" & CIG.Trim & "%")
			If IdentificativoEmittente.Trim <> "" Then filtro("O.or_buyer_customer_party_endpoint_id LIKE @p", "%" & IdentificativoEmittente.Trim & "%")
			If IdentificativoOrdine.Trim <> "" Then filtro("O.or_id LIKE @p", "%" & IdentificativoOrdine.Trim & "%")
			If provider.Trim <> "" Then filtro("O.or_provider = @p", provider.Trim)
			If stato <> 0 Then filtro("O.or_id_stato = @p", stato)
			If opImportazione.Trim <> "" Then filtro("O.or_utente_import = @p", opImportazione.Trim)
			If opAssegnazione.Trim <> "" Then filtro("O.or_utente_assegnazione = @p", opAssegnazione.Trim)
			If TipoReferenze.Trim <> "" Then
				' EXISTS keeps an order when any of its references has that type, not only when
				' the lowest type shown in xx_tipo_reference matches.
				filtro("EXISTS (SELECT 1 FROM LANBERIA_NSO_AdditionalDocumentReference A WHERE A.codditt = O.codditt AND A.dr_id_nso = O.or_id_nso AND A.dr_id_sbd = O.or_id_sbd AND A.dr_document_type = @p)", TipoReferenze.Trim)
			End If
			Return CaricaOrdini(strNomeTabella, strSQL, v, dsOut)
		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function

	Public Overridable Function LeggiOrdiniNSO(ByVal strDitta As String, ByVal strNomeTabella As String, ByVal daConto As Integer, ByVal finoAConto As Integer, ByVal anno As Integer, ByRef dsOut As DataSet) As Boolean
		Try
			Dim v As New List(Of Object) From {strDitta, daConto, finoAConto}
			Dim strSQL As String = SELECT_ORDINI & " WHERE O.codditt = @p0 AND O.or_conto_bus_cliente BETWEEN @p1 AND @p2"
			If anno > 0 Then
				strSQL &= " AND O.or_issue_date >= @p3 AND O.or_issue_date < @p4"
				v.Add(New DateTime(anno, 1, 1))
				v.Add(New DateTime(anno + 1, 1, 1))
			End If
			Return CaricaOrdini(strNomeTabella, strSQL, v, dsOut)
		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function

	''' <summary>
	''' This reads the stored order row without the derived xx_ columns. When nothing matches,
	''' dtrOut is Nothing and the result is False.
	''' </summary>
	Public Overridable Function GetInfoOrdineNSO(ByVal strDitta As String, ByVal nIdNso As Integer, ByVal nIdSbd As Integer, ByRef dtrOut As DataRow) As Boolean
		Try
			Dim dtt As DataTable = Leggi("SELECT * FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_id_nso = @p1 AND or_id_sbd = @p2", strDitta, nIdNso, nIdSbd)
			dtrOut = If(dtt.Rows.Count > 0, dtt.Rows(0), Nothing)
			Return dtrOut IsNot Nothing
		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function

	''' <summary>The latest delivery date asked on the order's lines (one row, one column).</summary>
	Public Overridable Function GetDataConsegnaOrdineNSO(ByVal strDitta As String, ByVal nIdNso As Integer, ByVal nIdSbd As Integer, ByRef dttOut As DataTable) As Boolean
		Try
			' An order with no lines still yields one row, whose xx_data_consegna is NULL, not an
			' empty table.
			dttOut = Leggi("SELECT MAX(ol_delivery_date) AS xx_data_consegna FROM LANBERIA_NSO_Order_Line WHERE codditt = @p0 AND ol_id_nso = @p1 AND ol_id_sbd = @p2", strDitta, nIdNso, nIdSbd)
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function

	''' <summary>
	''' The order's lines for a customer commitment, for the customer conto. A line with no
	''' quantity is reported in strError (lines separated by '#') and left out.
	''' </summary>
	Public Overridable Function GetInfoLineeOrdineNSO(ByVal strDitta As String, ByVal nIdNso As Integer, ByVal nIdSbd As Integer, ByVal conto As Integer, ByRef dtOut As DataTable, ByRef strError As String) As Boolean
		Try
			strError = ""
			' conto is sent as @p3 and returned on every line as xx_conto, so each line carries
			' the customer account. ol_id_line keeps the lines in the order they were numbered at
			' import.
			dtOut = Leggi("SELECT L.*, @p3 AS xx_conto FROM LANBERIA_NSO_Order_Line L WHERE L.codditt = @p0 AND L.ol_id_nso = @p1 AND L.ol_id_sbd = @p2 ORDER BY L.ol_id_line", strDitta, nIdNso, nIdSbd, conto)
			' DataTable.Select returns an array separate from the Rows collection, so removing
			' rows inside this loop does not disturb it. Each message ends with '#', for example
			' "Riga 3 (name): quantità non indicata#".
			For Each dr As DataRow In dtOut.Select("ol_quantity <= 0")
				strError &= "Riga " & NTSCStr(dr("ol_id_line")) & " (" & NTSCStr(dr("ol_item_name")) & "): quantità non indicata#"
				dtOut.Rows.Remove(dr)
			Next
			' This fails both when the order has no lines and when every line was dropped above;
			' the extra message is appended after the per-line ones.
			If dtOut.Rows.Count = 0 Then
				strError &= "Nessuna riga dell'ordine da impegnare#"
				Return False
			End If
			Return True
		Catch ex As Exception
			' On an exception, strError is replaced by the exception text, and the messages
			' gathered so far are lost.
			strError = ex.Message
			Return False
		End Try
	End Function

	''' <summary>Data of the order that its archive keys use: id, issue date, buyer endpoint, accounts.</summary>
	Public Overridable Function GetNsoInfo(ByVal strDitta As String, ByVal idSBD As Integer, ByVal idNSO As Integer, ByRef or_id As String, ByRef or_issue_date As DateTime,
										   ByRef or_buyer_customer_party_endpoint_id As String, ByRef or_conto_bus_cliente As Integer, ByRef or_conto_bus_intestatario_fattura As Integer, ByRef strMsg As String) As Boolean
		Try
			' Here @p1 is idSBD and @p2 is idNSO, following this method's argument order, which is
			' the reverse of the order used by GetInfoOrdineNSO.
			Dim dtt As DataTable = Leggi("SELECT or_id, or_issue_date, or_buyer_customer_party_endpoint_id, or_conto_bus_cliente, or_conto_bus_intestatario_fattura FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_id_sbd = @p1 AND or_id_nso = @p2", strDitta, idSBD, idNSO)
			' strMsg is written only on failure; on success it keeps whatever the caller passed
			' in.
			If dtt.Rows.Count = 0 Then
				strMsg = "Ordine NSO non trovato (id nso " & idNSO & ", id sbd " & idSBD & ")"
				Return False
			End If
			or_id = NTSCStr(dtt.Rows(0)("or_id"))
			or_issue_date = NTSCDate(dtt.Rows(0)("or_issue_date"))
			or_buyer_customer_party_endpoint_id = NTSCStr(dtt.Rows(0)("or_buyer_customer_party_endpoint_id"))
			or_conto_bus_cliente = NTSCInt(dtt.Rows(0)("or_conto_bus_cliente"))
			or_conto_bus_intestatario_fattura = NTSCInt(dtt.Rows(0)("or_conto_bus_intestatario_fattura"))
			Return True
		Catch ex As Exception
			strMsg = ex.Message
			Return False
		End Try
	End Function

	''' <summary>
	''' There is no Try here, so a database error reaches the caller. Customers with an_codtpbf 0
	''' are excluded, so an empty table means either no customer or a customer with code 0.
	''' </summary>
	Public Overridable Function GetTipoBF_fromcliente(ByVal strDitta As String, ByVal nConto As Integer) As DataTable
		Return Leggi("SELECT an_codtpbf FROM anagra WHERE codditt = @p0 AND an_conto = @p1 AND an_codtpbf <> 0", strDitta, nConto)
	End Function

	''' <summary>
	''' This differs from GetClienteByCodFiscale only in the column searched, an_pariva.
	''' </summary>
	Public Overridable Function GetClienteByPartitaIva(ByVal strDitta As String, ByVal strPartitaIva As String, ByVal codMastro As Integer, ByRef contoBus As Integer, ByRef strDesCliente As String) As Boolean
		Return GetCliente(strDitta, "an_pariva", strPartitaIva, codMastro, contoBus, strDesCliente)
	End Function

	''' <summary>
	''' This searches an_codfis with the same rules as the VAT-number lookup.
	''' </summary>
	Public Overridable Function GetClienteByCodFiscale(ByVal strDitta As String, ByVal strCodFiscale As String, ByVal codMastro As Integer, ByRef contoBus As Integer, ByRef strDesCliente As String) As Boolean
		Return GetCliente(strDitta, "an_codfis", strCodFiscale, codMastro, contoBus, strDesCliente)
	End Function

	''' <summary>The first customer (an_tipo C) with the tax id, under ledger codMastro when it is not 0.</summary>
	Private Function GetCliente(ByVal strDitta As String, ByVal strCampo As String, ByVal strValore As String, ByVal codMastro As Integer, ByRef contoBus As Integer, ByRef strDesCliente As String) As Boolean
		Try
			' A blank value returns False without running a query, so customers whose field is
			' blank are never matched.
			If strValore.Trim = "" Then Return False
			' strCampo is concatenated into the SQL as a column name, while the value is a
			' parameter; the two wrappers pass only an_pariva and an_codfis. "(@p2 = 0 OR
			' an_codmast = @p2)" lets one statement work with or without the ledger filter. When
			' several customers match, the lowest an_conto wins.
			Dim dtt As DataTable = Leggi("SELECT an_conto, an_descr1 FROM anagra WHERE codditt = @p0 AND an_tipo = 'C' AND " & strCampo & " = @p1 AND (@p2 = 0 OR an_codmast = @p2) ORDER BY an_conto",
										 strDitta, strValore.Trim, codMastro)
			If dtt.Rows.Count = 0 Then Return False
			contoBus = NTSCInt(dtt.Rows(0)("an_conto"))
			strDesCliente = NTSCStr(dtt.Rows(0)("an_descr1"))
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function
#End Region

#Region "Combo"
	''' <summary>
	''' Every column becomes writable and nullable, so rows of the lookup table can be edited or
	''' added without read-only or null constraint errors.
	''' </summary>
	Private Function Combo(ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
		Dim dtt As DataTable = Leggi(strSQL, valori)
		For Each dc As DataColumn In dtt.Columns
			dc.ReadOnly = False
			dc.AllowDBNull = True
		Next
		Return dtt
	End Function

	Public Overridable Function CaricaStatoOrdineCombo(ByRef dtRet As DataTable) As Boolean
		' The state id is cast to varchar so that cod is text, like the cod column of the other
		' combos.
		dtRet = Combo("SELECT CAST(st_id_stato AS varchar(10)) AS cod, st_descrizione AS val FROM LANBERIA_NSO_Stato ORDER BY st_id_stato")
		Return True
	End Function

	Public Overridable Function CaricaUtentiOrdineCombo(ByRef dtRet As DataTable) As Boolean
		' The company comes from strDittaCorrente rather than from a parameter. Blank users are
		' excluded, and DISTINCT gives one entry per user, with the same text as cod and val.
		dtRet = Combo("SELECT DISTINCT or_utente_import AS cod, or_utente_import AS val FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_utente_import <> '' ORDER BY or_utente_import", strDittaCorrente)
		Return True
	End Function

	''' <summary>
	''' This follows the same rules as the import-user combo, applied to the assigned user.
	''' </summary>
	Public Overridable Function CaricaUtentiAssegnatiOrdineCombo(ByRef dtRet As DataTable) As Boolean
		dtRet = Combo("SELECT DISTINCT or_utente_assegnazione AS cod, or_utente_assegnazione AS val FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_utente_assegnazione <> '' ORDER BY or_utente_assegnazione", strDittaCorrente)
		Return True
	End Function

	Public Overridable Function CaricaProviderOrdineCombo(ByRef dtRet As DataTable) As Boolean
		' Each distinct non-blank provider of the current company appears once.
		dtRet = Combo("SELECT DISTINCT or_provider AS cod, or_provider AS val FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_provider <> '' ORDER BY or_provider", strDittaCorrente)
		Return True
	End Function
#End Region

#Region "Stato e modifiche"
	''' <summary>
	''' There is no Try here, so a database error reaches the caller; an unknown state id returns
	''' "".
	''' </summary>
	Public Overridable Function DecodificaStato(ByVal nStato As Integer) As String
		Dim dtt As DataTable = Leggi("SELECT st_descrizione FROM LANBERIA_NSO_Stato WHERE st_id_stato = @p0", nStato)
		Return If(dtt.Rows.Count > 0, NTSCStr(dtt.Rows(0)(0)), "")
	End Function

	''' <summary>Closes the order at balance (state 4) whatever was fulfilled.</summary>
	Public Overridable Function SetChiudi_A_Saldo(ByVal drRow As DataRow) As Boolean
		Try
			' Only the state changes, and the affected row count is not checked, so an order that
			' no longer exists still returns True. Unlike RipristinaStatoOrdine, the DataRow
			' itself is not updated.
			Esegui(Nothing, "UPDATE LANBERIA_NSO_Order SET or_id_stato = 4 WHERE codditt = @p0 AND or_id_nso = @p1 AND or_id_sbd = @p2",
				   NTSCStr(drRow("codditt")), NTSCInt(drRow("or_id_nso")), NTSCInt(drRow("or_id_sbd")))
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function

	''' <summary>
	''' Reopens an order: its state is worked out again from the commitment lines linked to it
	''' (none: 1 inserted; quantity fulfilled in part: 2; all: 3) and written to drRow too.
	''' </summary>
	Public Overridable Function RipristinaStatoOrdine(ByVal drRow As DataRow) As Boolean
		Try
			' The aggregate always returns one row, so Rows(0) is present even when no commitment
			' line is linked; in that case both sums are 0.
			Dim dtt As DataTable = Leggi("SELECT COUNT(*) AS xx_righe, ISNULL(SUM(R.mo_quant), 0) AS xx_quant, ISNULL(SUM(R.mo_quaeva), 0) AS xx_quaeva FROM LANBERIA_NSO_OrderMovord M" &
										 " INNER JOIN movord R ON M.codditt = R.codditt AND M.ot_tipork = R.mo_tipork AND M.ot_anno = R.mo_anno AND M.ot_serie = R.mo_serie AND M.ot_numord = R.mo_numord AND M.ot_riga = R.mo_riga" &
										 " WHERE M.codditt = @p0 AND M.ot_id_nso = @p1 AND M.ot_id_sbd = @p2", NTSCStr(drRow("codditt")), NTSCInt(drRow("or_id_nso")), NTSCInt(drRow("or_id_sbd")))
			Dim nStato As Integer = 1
			' With 10 committed and 4 fulfilled, the state is 2; with 10 and 10 it is 3; with
			' nothing fulfilled it stays 1.
			If NTSCDec(dtt.Rows(0)("xx_quaeva")) > 0 Then
				nStato = If(NTSCDec(dtt.Rows(0)("xx_quaeva")) >= NTSCDec(dtt.Rows(0)("xx_quant")), 3, 2)
			End If
			Esegui(Nothing, "UPDATE LANBERIA_NSO_Order SET or_id_stato = @p3 WHERE codditt = @p0 AND or_id_nso = @p1 AND or_id_sbd = @p2",
				   NTSCStr(drRow("codditt")), NTSCInt(drRow("or_id_nso")), NTSCInt(drRow("or_id_sbd")), nStato)
			' Writing the new state into the row lets the grid show it without a reload. It also
			' marks an Unchanged row as Modified.
			drRow("or_id_stato") = nStato
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function

	''' <summary>
	''' Writes the fields the console edits. bAggiornaAnagrafica tells the caller that the customer
	''' or the invoice party changed, so the archived order's keys follow.
	''' </summary>
	Public Overridable Function UpdateRiga(ByVal dr As DataRow, ByRef bAggiornaAnagrafica As Boolean) As Boolean
		Try
			' Original values exist only for Modified rows. For an Added or Unchanged row,
			' bAggiornaAnagrafica keeps the caller's value and the assignment date is not
			' recomputed.
			If dr.RowState = DataRowState.Modified Then
				bAggiornaAnagrafica = NTSCInt(dr("or_conto_bus_cliente", DataRowVersion.Original)) <> NTSCInt(dr("or_conto_bus_cliente")) OrElse
									  NTSCInt(dr("or_conto_bus_intestatario_fattura", DataRowVersion.Original)) <> NTSCInt(dr("or_conto_bus_intestatario_fattura"))
				If NTSCStr(dr("or_utente_assegnazione", DataRowVersion.Original)) <> NTSCStr(dr("or_utente_assegnazione")) Then
					' Changing to a non-blank user stamps the current time. Clearing the user sets
					' the date to NULL, and moving from one user to another stamps the date again.
					dr("or_data_assegnazione") = If(NTSCStr(dr("or_utente_assegnazione")).Trim = "", DBNull.Value, CObj(DateTime.Now))
				End If
			End If
			' All editable fields are written whether or not they changed, using the row's current
			' values. or_data_assegnazione is passed as the raw object, so DBNull stays NULL. The
			' row's RowState is not reset here.
			Esegui(Nothing, "UPDATE LANBERIA_NSO_Order SET or_conto_bus_cliente = @p3, or_conto_bus_intestatario_fattura = @p4, or_note_utente = @p5," &
				   " or_utente_assegnazione = @p6, or_data_assegnazione = @p7 WHERE codditt = @p0 AND or_id_nso = @p1 AND or_id_sbd = @p2",
				   NTSCStr(dr("codditt")), NTSCInt(dr("or_id_nso")), NTSCInt(dr("or_id_sbd")), NTSCInt(dr("or_conto_bus_cliente")), NTSCInt(dr("or_conto_bus_intestatario_fattura")),
				   NTSCStr(dr("or_note_utente")), NTSCStr(dr("or_utente_assegnazione")), dr("or_data_assegnazione"))
			Return True
		Catch ex As Exception
			GestErr(ex, Me)
			Return False
		End Try
	End Function
#End Region

#Region "Inserimento e cancellazione"
	''' <summary>False (with the commitments in strMsg) when the order is linked to commitment lines.</summary>
	Public Overridable Function chekDelete(ByVal strDitta As String, ByVal idSBD As Integer, ByVal idNSO As Integer, ByRef strMsg As String) As Boolean
		Try
			' Commitment lines are grouped by commitment (type, year, series, number). Two linked
			' lines of the same commitment therefore produce a single "Impegno" line in strMsg.
			Dim dtt As DataTable = Leggi("SELECT DISTINCT ot_tipork, ot_anno, ot_serie, ot_numord FROM LANBERIA_NSO_OrderMovord WHERE codditt = @p0 AND ot_id_sbd = @p1 AND ot_id_nso = @p2", strDitta, idSBD, idNSO)
			strMsg = ""
			For Each dr As DataRow In dtt.Rows
				strMsg &= "Impegno " & NTSCStr(dr("ot_tipork")) & " " & NTSCStr(dr("ot_anno")) & "/" & NTSCStr(dr("ot_serie")) & "/" & NTSCStr(dr("ot_numord")) & Environment.NewLine
			Next
			' The result is True only when no link exists. An exception also returns False, with
			' its text in strMsg, so the result alone does not tell the two cases apart.
			Return dtt.Rows.Count = 0
		Catch ex As Exception
			strMsg = ex.Message
			Return False
		End Try
	End Function

	''' <summary>Deletes the order and everything stored with it, in one transaction.</summary>
	Public Overridable Function CallSpDelete(ByVal strDitta As String, ByVal idSBD As Integer, ByVal idNSO As Integer, ByRef strMsg As String) As Boolean
		' dbConn is passed to ApriTrans and to each Esegui below. Finally disposes it whether the
		' transaction was committed or rolled back.
		Dim dbConn As DbConnection = Nothing
		Try
			ApriTrans(dbConn)
			' Links, references and lines are deleted first, then the order, and the SBD header
			' last.
			Esegui(dbConn, "DELETE FROM LANBERIA_NSO_OrderMovord WHERE codditt = @p0 AND ot_id_sbd = @p1 AND ot_id_nso = @p2", strDitta, idSBD, idNSO)
			Esegui(dbConn, "DELETE FROM LANBERIA_NSO_AdditionalDocumentReference WHERE codditt = @p0 AND dr_id_sbd = @p1 AND dr_id_nso = @p2", strDitta, idSBD, idNSO)
			Esegui(dbConn, "DELETE FROM LANBERIA_NSO_Order_Line WHERE codditt = @p0 AND ol_id_sbd = @p1 AND ol_id_nso = @p2", strDitta, idSBD, idNSO)
			Esegui(dbConn, "DELETE FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_id_sbd = @p1 AND or_id_nso = @p2", strDitta, idSBD, idNSO)
			' @p0 and @p1 each appear twice; one parameter can be used in several places. The
			' header is removed only when no other order still refers to that SBD id.
			Esegui(dbConn, "DELETE FROM LANBERIA_NSO_SBD WHERE codditt = @p0 AND sb_id_sbd = @p1 AND NOT EXISTS (SELECT 1 FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_id_sbd = @p1)", strDitta, idSBD)
			ChiudiTrans()
			Return True
		Catch ex As Exception
			' The rollback runs only when a transaction is open, so a failure before or inside
			' ApriTrans does not call AnnullaTrans.
			If IsInTrans() Then AnnullaTrans()
			strMsg = ex.Message
			Return False
		Finally
			If dbConn IsNot Nothing Then dbConn.Dispose()
		End Try
	End Function

	''' <summary>
	''' Completes an order once it is stored and archived: its state becomes 1 (inserted) and the
	''' delivery date of its lines is copied to the order.
	''' </summary>
	Public Overridable Function CallSpPer(ByVal strDitta As String, ByVal idSBD As Integer, ByVal idNSO As Integer, ByRef strMsg As String) As Boolean
		Try
			' The state is set to 1 whatever it was before. With no lines, the subquery gives NULL
			' and or_datascarico becomes NULL.
			Esegui(Nothing, "UPDATE LANBERIA_NSO_Order SET or_id_stato = 1, or_datascarico = (SELECT MAX(ol_delivery_date) FROM LANBERIA_NSO_Order_Line L" &
				   " WHERE L.codditt = @p0 AND L.ol_id_sbd = @p1 AND L.ol_id_nso = @p2) WHERE codditt = @p0 AND or_id_sbd = @p1 AND or_id_nso = @p2", strDitta, idSBD, idNSO)
			Return True
		Catch ex As Exception
			strMsg = ex.Message
			Return False
		End Try
	End Function

	''' <summary>
	''' The result is "" for a missing context node or a missing element, and the trimmed text
	''' otherwise, so callers never receive Nothing.
	''' </summary>
	Private Shared Function Testo(ByVal nodo As XmlNode, ByVal strPercorso As String, ByVal nsm As XmlNamespaceManager) As String
		If nodo Is Nothing Then Return ""
		Dim n As XmlNode = nodo.SelectSingleNode(strPercorso, nsm)
		Return If(n Is Nothing, "", n.InnerText.Trim)
	End Function

	''' <summary>
	''' Parsing uses the invariant culture: "1,234.50" becomes 1234.5 on any Windows locale. Empty
	''' or unparsable text gives 0, because TryParse leaves d at 0 when it fails.
	''' </summary>
	Private Shared Function Importo(ByVal strValore As String) As Decimal
		Dim d As Decimal = 0
		Decimal.TryParse(strValore, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, d)
		Return d
	End Function

	''' <summary>
	''' Only the first PartyName is used. Each level is checked in turn, so missing party data gives
	''' "".
	''' </summary>
	Private Shared Function PrimoNome(ByVal party As UBL_Ordine.CustomerPartyType) As String
		If party Is Nothing OrElse party.Party Is Nothing OrElse party.Party.PartyName Is Nothing OrElse party.Party.PartyName.Length = 0 OrElse party.Party.PartyName(0).Name Is Nothing Then Return ""
		Return party.Party.PartyName(0).Name.Value
	End Function

	''' <summary>
	''' Only the first PartyTaxScheme's CompanyID is used, with the same checks for missing data.
	''' </summary>
	Private Shared Function PrimoIdFiscale(ByVal party As UBL_Ordine.CustomerPartyType) As String
		If party Is Nothing OrElse party.Party Is Nothing OrElse party.Party.PartyTaxScheme Is Nothing OrElse party.Party.PartyTaxScheme.Length = 0 OrElse party.Party.PartyTaxScheme(0).CompanyID Is Nothing Then Return ""
		Return party.Party.PartyTaxScheme(0).CompanyID.Value
	End Function

	''' <summary>
	''' A party without an EndpointID gives "".
	''' </summary>
	Private Shared Function Endpoint(ByVal party As UBL_Ordine.PartyType) As String
		If party Is Nothing OrElse party.EndpointID Is Nothing Then Return ""
		Return party.EndpointID.Value
	End Function

	''' <summary>
	''' Stores one NSO order (its business document header, the order, its lines and its other
	''' document references with their attachments) under new ids, in one transaction. An order
	''' with the same id, issue date and buyer endpoint already stored is refused.
	''' </summary>
	Public Overridable Function Insert_NSO_XML(ByVal docSBD As UBL_SBD.StandardBusinessDocument, ByVal docOrdine As UBL_Ordine.OrderType, ByVal strDitta As String, ByVal Provider As String,
											   ByVal id_provider As Integer, ByVal login As String, ByVal DataRicezione As DateTime, ByVal nomeFile As String, ByVal contoBus As Integer,
											   ByVal contoBusIntestatario As Integer, ByRef idSBD As Integer, ByRef idNSO As Integer, ByRef msgError As String) As Boolean
		Dim dbConn As DbConnection = Nothing
		Try
			' A missing ID becomes "" and is refused just below. A missing IssueDate becomes
			' MinValue, which DataONull turns into NULL.
			Dim strOrId As String = If(docOrdine.ID Is Nothing, "", docOrdine.ID.Value)
			Dim dtIssue As DateTime = If(docOrdine.IssueDate Is Nothing, DateTime.MinValue, docOrdine.IssueDate.Value)
			Dim strEndpoint As String = If(docOrdine.BuyerCustomerParty Is Nothing, "", Endpoint(docOrdine.BuyerCustomerParty.Party))
			If strOrId.Trim = "" Then
				msgError = "Ordine NSO senza identificativo"
				Return False
			End If
			' This duplicate check runs before the transaction. When the issue date is missing,
			' @p2 is NULL, and "or_issue_date = NULL" matches no row in SQL, so such an order is
			' never found as a duplicate.
			If Leggi("SELECT or_id_nso FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_id = @p1 AND or_issue_date = @p2 AND or_buyer_customer_party_endpoint_id = @p3",
					 strDitta, strOrId, DataONull(dtIssue), strEndpoint).Rows.Count > 0 Then
				msgError = "Ordine NSO " & strOrId & " del " & dtIssue.ToShortDateString & " (" & strEndpoint & ") già presente"
				Return False
			End If

			' The order as XML (the SBD's content) gives what the typed order does not carry.
			Dim xOrdine As XmlNode = If(docSBD IsNot Nothing, docSBD.Any, Nothing)
			' The XPath expressions below are relative to the order element: "cbc:Note" is a
			' direct child of it. When xOrdine is Nothing, Testo returns "" for each field, and no
			' lines are inserted.
			Dim nsm As New XmlNamespaceManager(New NameTable)
			nsm.AddNamespace("cbc", NS_CBC)
			nsm.AddNamespace("cac", NS_CAC)

			ApriTrans(dbConn)
			' Each new id is the company's current maximum plus one, read on the transaction's
			' connection. A highest sb_id_sbd of 41 gives 42, and an empty table gives 1 through
			' ISNULL. Both ids are assigned before the inserts, so after a rollback they still
			' hold the numbers that were tried.
			idSBD = NTSCInt(OpenRecordset("SELECT ISNULL(MAX(sb_id_sbd), 0) + 1 FROM LANBERIA_NSO_SBD WHERE codditt = " & CStrSQL(strDitta), CLE__APP.DBTIPO.DBAZI, dbConn).Rows(0)(0))
			idNSO = NTSCInt(OpenRecordset("SELECT ISNULL(MAX(or_id_nso), 0) + 1 FROM LANBERIA_NSO_Order WHERE codditt = " & CStrSQL(strDitta), CLE__APP.DBTIPO.DBAZI, dbConn).Rows(0)(0))

			Dim hdr As UBL_SBD.StandardBusinessDocumentHeader = If(docSBD IsNot Nothing, docSBD.StandardBusinessDocumentHeader, Nothing)
			Dim strMittente As String = "", strDestinatario As String = "", strIstanza As String = ""
			Dim dtCreazione As DateTime = DateTime.MinValue
			' Only the first sender and the first receiver are read. Any missing part leaves "" or
			' MinValue.
			If hdr IsNot Nothing Then
				If hdr.Sender IsNot Nothing AndAlso hdr.Sender.Length > 0 AndAlso hdr.Sender(0).Identifier IsNot Nothing Then strMittente = hdr.Sender(0).Identifier.Value
				If hdr.Receiver IsNot Nothing AndAlso hdr.Receiver.Length > 0 AndAlso hdr.Receiver(0).Identifier IsNot Nothing Then strDestinatario = hdr.Receiver(0).Identifier.Value
				If hdr.DocumentIdentification IsNot Nothing Then
					strIstanza = hdr.DocumentIdentification.InstanceIdentifier
					dtCreazione = hdr.DocumentIdentification.CreationDateAndTime
				End If
			End If
			' If(x, "") covers an Identifier.Value or InstanceIdentifier that is Nothing.
			Esegui(dbConn, "INSERT INTO LANBERIA_NSO_SBD (codditt, sb_id_sbd, sb_sender, sb_receiver, sb_instance_identifier, sb_creation_date) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
				   strDitta, idSBD, If(strMittente, ""), If(strDestinatario, ""), If(strIstanza, ""), DataONull(dtCreazione))

			' Every new order starts in state 1, written as a literal between @p3 and @p4, so
			' or_issue_date is @p4 and the values fill @p0 to @p25 in list order. The amounts come
			' from the XML text: TaxAmount, LineExtensionAmount stored as the tax-exclusive
			' amount, and PayableAmount stored as the tax-inclusive amount.
			Esegui(dbConn, "INSERT INTO LANBERIA_NSO_Order (codditt, or_id_nso, or_id_sbd, or_id, or_id_stato, or_issue_date, or_originator_document_reference_id, or_order_type_code, or_note," &
				   " or_deliveryterms_specialterms, or_buyer_customer_party_endpoint_id, or_buyer_customer_party_partyname_name, or_buyer_customer_party_tax_schema_company_id," &
				   " or_accounting_customer_party_endpoint_id, or_accounting_customer_party_partyname_name, or_accounting_customer_party_tax_schema_company_id, or_seller_supplier_party_endpoint_id," &
				   " or_conto_bus_cliente, or_conto_bus_intestatario_fattura, or_tax_amount, or_tax_exclusive_amountt, or_tax_inclusive_amount, or_provider, or_id_doc_provider, or_utente_import," &
				   " or_data_ricezione, or_nomefile) VALUES (@p0, @p1, @p2, @p3, 1, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25)",
				   strDitta, idNSO, idSBD, strOrId, DataONull(dtIssue),
				   Testo(xOrdine, "cac:OriginatorDocumentReference/cbc:ID", nsm), Testo(xOrdine, "cbc:OrderTypeCode", nsm), Testo(xOrdine, "cbc:Note", nsm),
				   Testo(xOrdine, "cac:DeliveryTerms/cbc:SpecialTerms", nsm),
				   strEndpoint, PrimoNome(docOrdine.BuyerCustomerParty), PrimoIdFiscale(docOrdine.BuyerCustomerParty),
				   If(docOrdine.AccountingCustomerParty Is Nothing, "", Endpoint(docOrdine.AccountingCustomerParty.Party)), PrimoNome(docOrdine.AccountingCustomerParty), PrimoIdFiscale(docOrdine.AccountingCustomerParty),
				   If(docOrdine.SellerSupplierParty Is Nothing, "", Endpoint(docOrdine.SellerSupplierParty.Party)),
				   contoBus, contoBusIntestatario,
				   Importo(Testo(xOrdine, "cac:TaxTotal/cbc:TaxAmount", nsm)), Importo(Testo(xOrdine, "cac:AnticipatedMonetaryTotal/cbc:LineExtensionAmount", nsm)),
				   Importo(Testo(xOrdine, "cac:AnticipatedMonetaryTotal/cbc:PayableAmount", nsm)),
				   Provider, id_provider, login, DataONull(DataRicezione), nomeFile)

			' Lines
			If xOrdine IsNot Nothing Then
				Dim nRiga As Integer = 0
				For Each xRiga As XmlNode In xOrdine.SelectNodes("cac:OrderLine/cac:LineItem", nsm)
					nRiga += 1
					Dim dtConsegna As DateTime = DateTime.MinValue
					' The delivery date is the EndDate of the requested delivery period. When it
					' is missing or unparsable it stays MinValue and is stored as NULL. The
					' invariant culture parses yyyy-MM-dd text.
					DateTime.TryParse(Testo(xRiga, "cac:Delivery/cac:RequestedDeliveryPeriod/cbc:EndDate", nsm), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtConsegna)
					' The unit comes from the unitCode attribute of Quantity. A missing quantity
					' is stored as 0, and GetInfoLineeOrdineNSO later reports such a line as
					' "quantità non indicata".
					Esegui(dbConn, "INSERT INTO LANBERIA_NSO_Order_Line (codditt, ol_id_nso, ol_id_sbd, ol_id_line, ol_line_id, ol_item_name, ol_item_code, ol_quantity, ol_unit_code, ol_price_amount," &
						   " ol_line_extension_amount, ol_delivery_date) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)",
						   strDitta, idNSO, idSBD, nRiga, Testo(xRiga, "cbc:ID", nsm), Testo(xRiga, "cac:Item/cbc:Name", nsm),
						   Testo(xRiga, "cac:Item/cac:SellersItemIdentification/cbc:ID", nsm), Importo(Testo(xRiga, "cbc:Quantity", nsm)),
						   If(xRiga.SelectSingleNode("cbc:Quantity/@unitCode", nsm) Is Nothing, "", xRiga.SelectSingleNode("cbc:Quantity/@unitCode", nsm).Value),
						   Importo(Testo(xRiga, "cac:Price/cbc:PriceAmount", nsm)), Importo(Testo(xRiga, "cbc:LineExtensionAmount", nsm)), DataONull(dtConsegna))
				Next
			End If

			' Other document references (CUP, agreement...) and attached files
			If docOrdine.AdditionalDocumentReference IsNot Nothing Then
				' Typed references and XML AdditionalDocumentReference nodes are paired by
				' position i, and the XML supplies DocumentType. When the XML has fewer nodes than
				' the typed array, the type is "". dr_id_adr numbers the references from 1.
				Dim xRifs As XmlNodeList = If(xOrdine Is Nothing, Nothing, xOrdine.SelectNodes("cac:AdditionalDocumentReference", nsm))
				For i As Integer = 0 To docOrdine.AdditionalDocumentReference.Length - 1
					Dim rif As UBL_Ordine.DocumentReferenceType = docOrdine.AdditionalDocumentReference(i)
					' An attachment's bytes are stored in dr_attachment, and its file name is ""
					' when absent. A reference without content is stored as DBNull, so
					' xx_numeroallegati in SELECT_ORDINI counts only references that carry bytes.
					Dim allegato As UBL_Ordine.BinaryObjectType = If(rif.Attachment Is Nothing, Nothing, rif.Attachment.EmbeddedDocumentBinaryObject)
					Esegui(dbConn, "INSERT INTO LANBERIA_NSO_AdditionalDocumentReference (codditt, dr_id_nso, dr_id_sbd, dr_id_adr, dr_document_type, dr_id, dr_nomefile, dr_attachment)" &
						   " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
						   strDitta, idNSO, idSBD, i + 1, If(xRifs Is Nothing OrElse i >= xRifs.Count, "", Testo(xRifs(i), "cbc:DocumentType", nsm)),
						   If(rif.ID Is Nothing, "", rif.ID.Value), If(allegato Is Nothing, "", If(allegato.filename, "")),
						   If(allegato Is Nothing OrElse allegato.Value Is Nothing, CObj(DBNull.Value), allegato.Value))
				Next
			End If

			' The commit comes after every insert. An exception anywhere rolls all of them back,
			' so no partial order remains.
			ChiudiTrans()
			Return True
		Catch ex As Exception
			If IsInTrans() Then AnnullaTrans()
			msgError = ex.Message
			Return False
		Finally
			If dbConn IsNot Nothing Then dbConn.Dispose()
		End Try
	End Function
#End Region

#Region "Log"
	Public Overridable Function ScriviLog(ByVal nomefile As String, ByVal descrizione_operazione As String, ByVal esito As String, ByVal descrizione As String, ByVal provider As String,
										  ByVal utente As String, ByVal ditta As String, ByVal azienda As String, ByVal id_sbd As Integer, ByVal id_nso As Integer, ByVal id_adr As Integer,
										  ByVal idprocesso As Integer, ByRef sMsgErrore As String) As Boolean
		Try
			' The entry is written as its own statement, with lg_data taken from the client clock.
			' A failure is returned through sMsgErrore and is not passed to GestErr.
			Esegui(Nothing, "INSERT INTO LANBERIA_NSO_Log (lg_nomefile, lg_descrizione_operazione, lg_esito, lg_descrizione, lg_provider, lg_utente, lg_ditta, lg_azienda, lg_id_sbd, lg_id_nso, lg_id_adr," &
				   " lg_id_processo, lg_data) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12)",
				   nomefile, descrizione_operazione, esito, descrizione, provider, utente, ditta, azienda, id_sbd, id_nso, id_adr, idprocesso, DateTime.Now)
			Return True
		Catch ex As Exception
			sMsgErrore = ex.Message
			Return False
		End Try
	End Function
#End Region

End Class
