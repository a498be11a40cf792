' Runs SQL queries and one stored procedure against the DBAZI database and returns the results
' through ByRef DataTables, integers and flags. The lookup functions search anagra, ANAGEN, LEADS
' and organig by building a SQL string and reading it with OpenRecordset. CheckOrdiniNSO and
' CheckStatoOrdiniNSO start from in-memory document tables whose rows carry xx_veltadex_id_nso and
' xx_veltadex_id_sbd keys. They load the matching LANBERIA_NSO_Order rows and then either
' recompute a state from summed values or keep only the rows in states 3 and 4. Each method
' handles errors its own way: some return False, some send the exception to GestErr, and some
' rethrow it wrapped in NTSException.
Imports System.Data.Common
Imports System.Reflection
Imports System.Text.RegularExpressions


Imports BasicFileUtility
Imports ntsBusinessFileEngine
Imports Lanveren.BusinessFile.Utility

Imports BasicIntegrationSdk
Imports BN__STD

Imports BEHHCRAR

Partial Public Class CLDHHBUSF
	Inherits CLD__BASE

	Public PrimaNota_NumDecRoundDettLinee As Integer

	Public Sub New()
		MyBase.New()

	End Sub

	''' <summary>
	''' Runs SP_LANBERIA_NSO_PostFedatiord for the document named by the row's ke_tipork, ke_anno,
	''' ke_serie and ke_numdoc columns. It returns True once ExecuteSP completes and False on any
	''' exception, and the exception itself is discarded.
	''' </summary>
	Public Overridable Function CallSp_SP_LANBERIA_NSO_PostFedatiord(ByVal codditta As String, ByRef drRow As DataRow) As Boolean
		Dim oDbFactory As DbProviderFactory = Nothing
		Dim oDbComm As DbCommand
		Dim oDbConnection As DbConnection = Nothing

		Try
			oDbFactory = GetFactory(CLE__APP.DBTIPO.DBAZI)
			oDbConnection = ApriDB(CLE__APP.DBTIPO.DBAZI)

			oDbComm = oDbFactory.CreateCommand()

			oDbComm.CommandType = CommandType.StoredProcedure
			oDbComm.CommandText = "SP_LANBERIA_NSO_PostFedatiord"

			' The string parameters are sized 12, 1 and 3, which caps the lengths sent for
			' codditta, tipork and serie; the Int32 parameters pass size 0.
			oDbComm.Parameters.Add(Me.CreateParam(oDbFactory, "@codditt", DbType.String, 12, CLN__STD.NTSCStr(codditta)))
			oDbComm.Parameters.Add(Me.CreateParam(oDbFactory, "@tipork", DbType.String, 1, CLN__STD.NTSCStr(drRow("ke_tipork"))))
			oDbComm.Parameters.Add(Me.CreateParam(oDbFactory, "@anno", DbType.Int32, 0, CLN__STD.NTSCInt(drRow("ke_anno"))))
			oDbComm.Parameters.Add(Me.CreateParam(oDbFactory, "@serie", DbType.String, 3, CLN__STD.NTSCStr(drRow("ke_serie"))))
			oDbComm.Parameters.Add(Me.CreateParam(oDbFactory, "@numdoc", DbType.Int32, 0, CLN__STD.NTSCInt(drRow("ke_numdoc"))))

			ExecuteSP(oDbComm, CLE__APP.DBTIPO.DBAZI, oDbConnection)

			Return True

		Catch ex As Exception
			' The connection is closed only if ApriDB got far enough to return one and it is still
			' open; if ApriDB failed, oDbConnection is still Nothing and this step is skipped.
			If oDbConnection IsNot Nothing AndAlso oDbConnection.State = ConnectionState.Open Then
				oDbConnection.Close()
			End If
			Return False

		End Try
	End Function

	''' <summary>
	''' Fills dttOut with the distinct ot_tipork/ot_anno/ot_serie/ot_numord keys that
	''' LANBERIA_NSO_OrderMovord links to the order identified by or_id_nso and or_id_sbd, limited
	''' to one ot_tipork. The columns come back named td_tipork, td_anno, td_serie and td_numord,
	''' and any error is rethrown as NTSException.
	''' </summary>
	Public Overridable Sub GetOrdiniNSOCollegati(ByVal strDitta As String, ByVal nIdNso As Integer, ByVal nIdSbd As Integer, ByVal strTipork As String, ByRef dttOut As DataTable)
		Try
			Dim strSQL As String

			' The two integer ids are concatenated directly, while the string values go through
			' CStrSQL.
			strSQL = "SELECT DISTINCT
	                ot_tipork AS td_tipork, ot_anno AS td_anno, ot_serie AS td_serie, ot_numord AS td_numord
                FROM 
	                LANBERIA_NSO_Order O
	                INNER JOIN 
	                LANBERIA_NSO_OrderMovord M ON O.codditt=M.codditt AND or_id_nso=ot_id_nso AND or_id_sbd=ot_id_sbd
                WHERE O.codditt = " + CLN__STD.CStrSQL(strDitta) +
                " AND O.or_id_nso = " & nIdNso & " AND O.or_id_sbd = " & nIdSbd &
                " AND M.ot_tipork = " + CLN__STD.CStrSQL(strTipork)
			strSQL += " ORDER BY ot_tipork, ot_anno, ot_serie, ot_numord"

			dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

		Catch ex As Exception
			Throw New NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False))

		End Try
	End Sub

	''' <summary>
	''' Looks up an_conto in anagra for the given an_tipo and an_codfis, optionally limited to rows
	''' with an_status 'A'. conto is set only when exactly one row matches; with zero or several
	''' matches it stays 0 and the function still returns True. On an exception, the exception text
	''' is stored in strErrore.
	''' </summary>
	Public Overridable Function GetClienteFornitoreByCodFiscale(ByVal strDitta As String, ByVal codFiscale As String, ByVal tipo As String, ByVal checkAttivo As Boolean, ByRef conto As Integer, ByRef strErrore As String) As Boolean

		Dim strSQL As String = ""
		Dim dttTemp As New DataTable

		Try
			' Reset first, so that an empty or ambiguous result leaves 0.
			conto = 0
			strSQL = "SELECT an_conto FROM anagra WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
				" AND an_tipo = " + CLN__STD.CStrSQL(tipo) + " AND an_codfis = " + CLN__STD.CStrSQL(codFiscale)

			If checkAttivo Then
				strSQL = strSQL & "and an_status='A'  "
			End If

			strSQL = strSQL & " ORDER BY an_conto DESC"

			dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' Example: two anagra rows with the same an_codfis give Rows.Count = 2, so conto stays
			' 0 even though the descending order put the higher an_conto first.
			If dttTemp.Rows.Count = 1 Then
				conto = CLN__STD.NTSCInt(dttTemp.Rows(0)("an_conto"))
			End If

			Return True
		Catch ex As Exception
			strErrore = ex.ToString
		End Try

	End Function

	''' <summary>
	''' Same lookup as the an_codfis version but on an_pariva. Here an exception also makes the
	''' function return False after the exception text is stored in strErrore.
	''' </summary>
	Public Overridable Function GetClienteFornitoreByPartitaIva(ByVal strDitta As String, ByVal partitaIva As String, ByVal tipo As String, ByVal checkAttivo As Boolean, ByRef conto As Integer, ByRef strErrore As String) As Boolean

		Dim strSQL As String = ""
		Dim dttTemp As New DataTable

		Try
			conto = 0
			strSQL = "SELECT an_conto FROM anagra WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
				" AND an_tipo =  " + CLN__STD.CStrSQL(tipo) + " AND an_pariva = " + CLN__STD.CStrSQL(partitaIva)

			If checkAttivo Then
				strSQL = strSQL & "and an_status='A'  "
			End If

			strSQL = strSQL & " ORDER BY an_conto DESC"

			dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			If dttTemp.Rows.Count = 1 Then
				conto = CLN__STD.NTSCInt(dttTemp.Rows(0)("an_conto"))
			End If

			Return True
		Catch ex As Exception
			strErrore = ex.ToString
			Return False
		End Try

	End Function
	''' <summary>
	''' Searches ANAGEN for rows matching strPariva or strCodfis and narrows them to one row when it
	''' can. A custom function found through CustomClass is tried first. If it handles the call, its
	''' result and its possibly replaced fourth argument are returned. Otherwise the SQL is built
	''' and run, and the rows are then pruned in memory.
	''' </summary>
	Public Overridable Function CercaAnagenDaPivaCodf(ByVal strDitta As String,
												 ByVal strPariva As String,
												 ByVal strCodfis As String,
												 ByRef dttOut As DataTable,
												 ByVal strPaese As String) As Boolean
		Dim strSQL As String = ""
		Dim drEst() As DataRow = Nothing

		Try

			Dim RetName As Object = Nothing

			' The list follows the parameter order, so index 3 holds dttOut; the custom function
			' may replace that entry, and it is read back from there.
			Dim args As New ArrayList From {
				strDitta,
				strPariva,
				strCodfis,
				dttOut,
				strPaese
			}

			If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, args.ToArray(), RetName) Then
				dttOut = CType(args(3), DataTable)

				Return CType(RetName, Boolean)

			Else

				strSQL = " SELECT *  FROM ANAGEN  WHERE "

				' A row matches on ag_pariva (ignoring '0' and empty), on a non-empty ag_codfis,
				' or on a non-empty ag_estpariva equal to strPariva. The outer parenthesis opened
				' here is closed further down.
				strSQL = strSQL & " ((ag_pariva = " + CLN__STD.CStrSQL(strPariva) + " And ag_pariva <> '0' and ag_pariva <> '') " &
					" Or (ag_codfis <> '' AND ag_codfis = " + CLN__STD.CStrSQL(strCodfis) + ") Or (isnull(ag_estpariva, '') <> '' AND ag_estpariva = " + CLN__STD.CStrSQL(strPariva) + ")"
				' For a non-empty strPaese other than 'IT', ag_codfis is also compared with the
				' bare strPariva and with strPaese prefixed to it. For example, strPaese 'FR' with
				' strPariva '123' also tests ag_codfis = 'FR123'.
				If strPaese <> "" And strPaese <> "IT" Then
					strSQL = strSQL & " or (ag_codfis <> '' AND (ag_codfis = " + CLN__STD.CStrSQL(strPariva) + " or ag_codfis = " + CLN__STD.CStrSQL(strPaese & strPariva) + "))"
				End If
			End If

			' Closes the parenthesis opened after WHERE, so the ORDER BY follows the whole OR
			' condition.
			strSQL = strSQL & "      )"

			strSQL = strSQL & " ORDER BY anagen.ag_codanag DESC "

			dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' When both identifiers are given, four passes remove rows that match one identifier
			' but carry a different non-empty value for the other. Each pass deletes from the last
			' index down and then calls AcceptChanges, so the rows are gone before the next Select
			' runs.
			If strPariva <> "" AndAlso strCodfis <> "" Then
				drEst = dttOut.Select("ag_pariva = " & CLN__STD.CStrSQL(strPariva) & " and ag_codfis <> '' and ag_codfis is not null and ag_codfis <> " & CLN__STD.CStrSQL(strCodfis) & " and ag_codfis <> " & CLN__STD.CStrSQL(strPaese & strCodfis))
				For j = drEst.Length - 1 To 0 Step -1
					drEst(j).Delete()
				Next
				dttOut.AcceptChanges()

				drEst = dttOut.Select("ag_estpariva = " & CLN__STD.CStrSQL(strPariva) & " and ag_codfis <> '' and ag_codfis is not null and ag_codfis <> " & CLN__STD.CStrSQL(strCodfis))
				For j = drEst.Length - 1 To 0 Step -1
					drEst(j).Delete()
				Next
				dttOut.AcceptChanges()

				' Example: with strPariva '111' and strCodfis 'ABC', a row with ag_codfis 'ABC'
				' and ag_pariva '222' is dropped, while one with ag_codfis 'ABC' and an empty
				' ag_pariva is kept.
				drEst = dttOut.Select("ag_codfis = " & CLN__STD.CStrSQL(strCodfis) & " and ag_pariva <> '' and ag_pariva is not null and ag_pariva <> " & CLN__STD.CStrSQL(strPariva))
				For j = drEst.Length - 1 To 0 Step -1
					drEst(j).Delete()
				Next
				dttOut.AcceptChanges()

				drEst = dttOut.Select("ag_codfis = " & CLN__STD.CStrSQL(strCodfis) & " and ag_estpariva <> '' and ag_estpariva is not null and ag_estpariva <> " & CLN__STD.CStrSQL(strPariva))
				For j = drEst.Length - 1 To 0 Step -1
					drEst(j).Delete()
				Next
				dttOut.AcceptChanges()
			End If

			' When several rows remain, the first test that selects exactly one row wins. The
			' tests run in this order: ag_codfis with ag_pariva, then ag_codfis with ag_estpariva,
			' then (for a non-IT strPaese) a possibly prefixed ag_codfis with ag_pariva. If no
			' test yields exactly one row, all remaining rows are returned.
			If dttOut.Rows.Count > 1 AndAlso (strPariva <> "" And strCodfis <> "") Then
				drEst = dttOut.Select("ag_codfis = " & CLN__STD.CStrSQL(strCodfis) & " and ag_pariva = " & CLN__STD.CStrSQL(strPariva))
				If drEst.Length = 1 Then
					' Clone copies the schema without rows, and ImportRow brings the chosen row
					' across with its values, so dttOut then holds that single row.
					Dim dttMatch As DataTable = dttOut.Clone()
					dttMatch.ImportRow(drEst(0))
					dttOut = dttMatch
					Return True
				End If
				drEst = dttOut.Select("ag_codfis = " & CLN__STD.CStrSQL(strCodfis) & " and ag_estpariva = " & CLN__STD.CStrSQL(strPariva))
				If drEst.Length = 1 Then
					Dim dttMatch As DataTable = dttOut.Clone()
					dttMatch.ImportRow(drEst(0))
					dttOut = dttMatch
					Return True
				End If
				If strPaese <> "" And strPaese <> "IT" Then
					drEst = dttOut.Select("(ag_codfis = " & CLN__STD.CStrSQL(strCodfis) & " or ag_codfis = " & CLN__STD.CStrSQL(strPaese & strCodfis) & ") and ag_pariva = " & CLN__STD.CStrSQL(strPariva))
					If drEst.Length = 1 Then
						Dim dttMatch As DataTable = dttOut.Clone()
						dttMatch.ImportRow(drEst(0))
						dttOut = dttMatch
						Return True
					End If
				End If
			End If
			Return True

		Catch exc As Exception
			' After GestErr no value is returned explicitly, so the function yields the Boolean
			' default, False.
			CLN__STD.GestErr(exc, Me, "")
		End Try
	End Function

	''' <summary>
	''' Loads into dttOut every LEADS row whose non-empty le_pariva equals strPariva, or whose
	''' non-empty le_codfis equals either strCodfis or strPariva. Unlike the ANAGEN search, no
	''' in-memory narrowing follows.
	''' </summary>
	Public Overridable Function CercaLeadDaPivaCodf(ByVal strDitta As String,
												 ByVal strPariva As String,
												 ByVal strCodfis As String,
												 ByRef dttOut As DataTable) As Boolean
		Dim strSQL As String = ""

		Try

			strSQL = " SELECT *  FROM LEADS  WHERE (le_pariva = " + CLN__STD.CStrSQL(strPariva) + " and le_pariva <> '' and le_pariva is not null) " & _
					 " or (le_codfis = " + CLN__STD.CStrSQL(strCodfis) + " and le_codfis <> '' and le_codfis is not null)"

			strSQL = strSQL & " or   (le_codfis = " + CLN__STD.CStrSQL(strPariva) + " and le_codfis <> '' and le_codfis is not null)"
			dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			Return True
		Catch exc As Exception
			CLN__STD.GestErr(exc, Me, "")
		End Try

	End Function

	''' <summary>
	''' Returns og_progr from the first organig row for the operator where og_codlead and og_conto
	''' are both 0, and sets nCodcageorganig from og_codcage on that same row. If no row is found,
	''' it returns 0 and leaves nCodcageorganig unchanged.
	''' </summary>
	Public Overridable Function RitornaCodorgaDaOpnome(ByVal strDitta As String, ByRef nCodcageorganig As Integer, ByVal strUserNome As String) As Integer
		Dim strSQL As String = ""
		Dim dsTemp As New DataSet
		Dim strCodorg As Integer = 0


		Try

			' An empty operator name falls back to the name of the current application user.
			If strUserNome = "" Then
				strUserNome = Me.oApp.User.Nome
			End If

			strSQL = " SELECT top 1 og_progr, og_codcage FROM organig WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND og_codlead = 0 and og_conto = 0 " & _
					 " AND og_coperat = " & CLN__STD.CStrSQL(strUserNome)

			' This overload fills a DataSet under the table name ORGANIG, and the code below reads
			' the rows back by that name.
			dsTemp = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ORGANIG", Nothing, Nothing)

			If dsTemp.Tables("ORGANIG").Rows.Count > 0 Then
				strCodorg = CLN__STD.NTSCInt(dsTemp.Tables("ORGANIG").Rows(0).Item("og_progr"))
				nCodcageorganig = CLN__STD.NTSCInt(dsTemp.Tables("ORGANIG").Rows(0).Item("og_codcage"))
			End If

			dsTemp.Tables.Clear()
			Return strCodorg
		Catch exc As Exception
			CLN__STD.GestErr(exc, Me, "")
		Finally
			' Runs on both the normal path and the error path; after GestErr the function yields
			' the Integer default, 0.
			dsTemp.Clear()
			dsTemp.Dispose()
		End Try
	End Function

	''' <summary>
	''' Builds dttOut with one row per order referenced by the document lines. mo_totale_evaso holds
	''' the summed values, and or_id_stato is recomputed from them. When dttEC_NSO is given, its
	''' line totals are first subtracted from the database totals, and then the dttEC totals are
	''' added. An order referenced by dttEC that does not come back from the database query is added
	''' as a new row.
	''' </summary>
	Public Overridable Sub CheckOrdiniNSO(ByVal strDitta As String, ByRef dttET As DataTable, ByRef dttEC As DataTable, ByRef dttEC_NSO As DataTable, ByRef dttOut As DataTable)
		Try
			Dim strSQL As String
			Dim dttGroup As DataTable = Nothing
			Dim dttTemp As DataTable = Nothing
			Dim dttNSO As DataTable = Nothing
			Dim clsGroupby As CLEGROUPBY
			Dim dttEvaRe As DataTable
			Dim drEcno() As DataRow
			Dim drNew As DataRow

			dttOut = Nothing

			' WHERE 1=0 returns no rows but gives dttOut the result schema, including a numeric
			' mo_totale_evaso column, so imported rows and newly added rows share one layout.
			strSQL = "SELECT  
	              or_id_nso, or_id_sbd, or_id, or_id_stato, or_issue_date, or_originator_document_reference_id, or_tax_exclusive_amountt, 0.0 AS mo_totale_evaso
              FROM 
	              LANBERIA_NSO_Order
              WHERE 1=0"

			dttOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

			' Takes the distinct id pairs from dttEC. Pairs whose id_nso converts to 0 are
			' rewritten as 0/0 and deduplicated again, so they collapse into one key.
			dttGroup = dttEC.DefaultView.ToTable(True, "xx_veltadex_id_nso", "xx_veltadex_id_sbd")
			For Each drTemp As DataRow In dttGroup.Rows
				If CLN__STD.NTSCInt(drTemp("xx_veltadex_id_nso")) = 0 Then
					drTemp("xx_veltadex_id_nso") = 0
					drTemp("xx_veltadex_id_sbd") = 0
				End If
			Next
			dttGroup = dttGroup.DefaultView.ToTable(True, "xx_veltadex_id_nso", "xx_veltadex_id_sbd")
			' The primary key on both columns lets Merge combine matching pairs instead of adding
			' duplicates, so each order is queried only once.
			dttGroup.PrimaryKey = New DataColumn() {dttGroup.Columns(0), dttGroup.Columns(1)}

			If dttEC_NSO IsNot Nothing Then
				dttNSO = dttEC_NSO.DefaultView.ToTable(True, "xx_veltadex_id_nso", "xx_veltadex_id_sbd")
				For Each drTemp As DataRow In dttNSO.Rows
					If CLN__STD.NTSCInt(drTemp("xx_veltadex_id_nso")) = 0 Then
						drTemp("xx_veltadex_id_nso") = 0
						drTemp("xx_veltadex_id_sbd") = 0
					End If
				Next
				dttNSO = dttNSO.DefaultView.ToTable(True, "xx_veltadex_id_nso", "xx_veltadex_id_sbd")
				dttNSO.PrimaryKey = New DataColumn() {dttNSO.Columns(0), dttNSO.Columns(1)}

				dttGroup.Merge(dttNSO)

			End If


			For Each drNSO As DataRow In dttGroup.Rows

				' The 0/0 pair stands for lines with no order id and is never queried.
				If CLN__STD.NTSCInt(drNSO("xx_veltadex_id_nso")) <> 0 Then
					' The inner joins keep only orders that have linked movord lines, and
					' mo_valoremm is summed per order as mo_totale_evaso.
					strSQL = "SELECT  
	                or_id_nso, or_id_sbd, or_id, or_id_stato, or_issue_date, or_originator_document_reference_id, or_tax_exclusive_amountt, SUM(I.mo_valoremm) AS mo_totale_evaso
                FROM 
	                LANBERIA_NSO_Order O
	                INNER JOIN 
	                LANBERIA_NSO_OrderMovord M ON O.codditt=M.codditt AND O.or_id_nso=M.ot_id_nso AND O.or_id_sbd=M.ot_id_sbd
	                INNER JOIN 
	                movord I ON M.codditt=I.codditt AND ot_tipork=mo_tipork AND ot_anno=mo_anno AND ot_serie=mo_serie AND ot_numord=mo_numord AND ot_riga = mo_riga
	                LEFT JOIN
	                LANBERIA_NSO_Stato S ON O.or_id_stato = S.st_id_stato
                WHERE O.codditt = " + CLN__STD.CStrSQL(strDitta) +
					" AND O.or_id_nso = " & CLN__STD.NTSCInt(drNSO("xx_veltadex_id_nso")) & " AND O.or_id_sbd = " & CLN__STD.NTSCInt(drNSO("xx_veltadex_id_sbd"))

					strSQL = strSQL & " GROUP BY
	                  or_id_nso, or_id_sbd, or_id, or_id_stato, or_issue_date, or_originator_document_reference_id, or_tax_exclusive_amountt "

					dttTemp = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

					If dttTemp.Rows.Count > 0 Then
						For Each drImport As DataRow In dttTemp.Rows
							dttOut.ImportRow(drImport)
						Next
					End If

				End If
			Next

			clsGroupby = New CLEGROUPBY

			If dttEC_NSO IsNot Nothing Then
				dttEvaRe = New DataTable

				clsGroupby.NTSGroupBy(dttEC_NSO, dttEvaRe, "xx_veltadex_id_nso, xx_veltadex_id_sbd, xx_veltadex_tax_exclusive_amountt, SUM(ec_valoremm) AS xx_veltadex_tot_evaso", "ISNULL(xx_veltadex_id_nso,0) <> 0", "xx_veltadex_id_nso, xx_veltadex_id_sbd")

				For Each drEvaRe As DataRow In dttEvaRe.Rows
					drEcno = dttOut.Select("or_id_nso = " & CLN__STD.CStrSQL(drEvaRe("xx_veltadex_id_nso").ToString) & " AND or_id_sbd = " & CLN__STD.CStrSQL(drEvaRe("xx_veltadex_id_SBD").ToString))
					If drEcno.Length > 0 Then
						' Example: a database total of 500, with 200 coming from dttEC_NSO lines,
						' leaves 300 before the dttEC totals are added below.
						drEcno(0)("mo_totale_evaso") = CLN__STD.NTSCDec(drEcno(0)("mo_totale_evaso")) - CLN__STD.NTSCDec(drEvaRe("xx_veltadex_tot_evaso"))
					End If
				Next
			End If

			dttEvaRe = New DataTable

			' Groups the dttEC lines that have a non-zero id_nso by order keys, summing
			' ec_valoremm into xx_veltadex_tot_evaso.
			clsGroupby.NTSGroupBy(dttEC, dttEvaRe, "xx_veltadex_id_nso, xx_veltadex_id_sbd, xx_veltadex_id, xx_veltadex_issue_date, xx_veltadex_reference_id, xx_veltadex_tax_exclusive_amountt, SUM(ec_valoremm) AS xx_veltadex_tot_evaso", "ISNULL(xx_veltadex_id_nso,0) <> 0", "xx_veltadex_id_nso, xx_veltadex_id_sbd, xx_veltadex_id, xx_veltadex_issue_date, xx_veltadex_reference_id")

			For Each drEvaRe As DataRow In dttEvaRe.Rows
				drEcno = dttOut.Select("or_id_nso = " & CLN__STD.CStrSQL(drEvaRe("xx_veltadex_id_nso").ToString) & " AND or_id_sbd = " & CLN__STD.CStrSQL(drEvaRe("xx_veltadex_id_SBD").ToString))
				If drEcno.Length > 0 Then
					drEcno(0)("mo_totale_evaso") = CLN__STD.NTSCDec(drEcno(0)("mo_totale_evaso")) + CLN__STD.NTSCDec(drEvaRe("xx_veltadex_tot_evaso"))
				Else
					' An order with no row yet gets one built from the document columns; its
					' provisional EVASO_PARZIALEMENTE state is recomputed in the next loop.
					drNew = dttOut.NewRow
					drNew("or_id_nso") = drEvaRe("xx_veltadex_id_nso")
					drNew("or_id_sbd") = drEvaRe("xx_veltadex_id_sbd")
					drNew("or_id") = drEvaRe("xx_veltadex_id")
					drNew("or_id_stato") = CLN__STD.NTSCInt(StatoNSO.EVASO_PARZIALEMENTE)
					drNew("or_issue_date") = drEvaRe("xx_veltadex_issue_date")
					drNew("or_originator_document_reference_id") = drEvaRe("xx_veltadex_reference_id")
					drNew("or_tax_exclusive_amountt") = drEvaRe("xx_veltadex_tax_exclusive_amountt")
					drNew("mo_totale_evaso") = drEvaRe("xx_veltadex_tot_evaso")

					dttOut.Rows.Add(drNew)
				End If
			Next

			' Every row not in CHIUSO_A_SALDO is reset to INSERITO and then raised by comparing
			' its total with or_tax_exclusive_amountt. For example, with an amount of 1000, a
			' total of 400 gives EVASO_PARZIALEMENTE, 1000 or 1200 gives EVASO, and 0 stays
			' INSERITO.
			For Each drTemp As DataRow In dttOut.Rows
				If CLN__STD.NTSCInt(drTemp("or_id_stato")) <> CLN__STD.NTSCInt(StatoNSO.CHIUSO_A_SALDO) Then
					drTemp("or_id_stato") = CLN__STD.NTSCInt(StatoNSO.INSERITO)
					If CLN__STD.NTSCDec(drTemp("mo_totale_evaso")) > 0 AndAlso CLN__STD.NTSCDec(drTemp("mo_totale_evaso")) < CLN__STD.NTSCDec(drTemp("or_tax_exclusive_amountt")) Then
						drTemp("or_id_stato") = CLN__STD.NTSCInt(StatoNSO.EVASO_PARZIALEMENTE)
					ElseIf CLN__STD.NTSCDec(drTemp("mo_totale_evaso")) >= CLN__STD.NTSCDec(drTemp("or_tax_exclusive_amountt")) Then
						drTemp("or_id_stato") = CLN__STD.NTSCInt(StatoNSO.EVASO)
					End If
				End If
			Next

			' Marks the imported, edited and added rows as unchanged before dttOut is handed back.
			dttOut.AcceptChanges()

		Catch ex As Exception
			Throw New NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False))

		End Try
	End Sub

	''' <summary>
	''' For each distinct non-zero id pair in dttEC, reads the LANBERIA_NSO_Order row and copies
	''' into dttOut only the rows whose or_id_stato is 3 or 4. dttOut stays Nothing when dttEC has
	''' no such pair; otherwise it takes the schema of the first query result and may have no rows.
	''' </summary>
	Public Overridable Sub CheckStatoOrdiniNSO(ByVal strDitta As String, ByRef dttEC As DataTable, ByRef dttOut As DataTable)
		Try
			Dim strSQL As String
			Dim dttTemp As DataTable = Nothing
			Dim drNSO() As DataRow
			Dim intCount As Integer
			Dim drTemp As DataRow

			dttOut = Nothing

			' The DataView filter removes id_nso 0 before ToTable(True, ...) makes the pairs
			' distinct, and Select() with no filter returns all of them as an array.
			drNSO = New DataView(dttEC, "xx_veltadex_id_nso <> 0", "", DataViewRowState.CurrentRows).ToTable(True, "xx_veltadex_id_nso", "xx_veltadex_id_sbd").Select()
			For intCount = 0 To drNSO.Length - 1
				drTemp = drNSO(intCount)

				strSQL = "SELECT  
	                or_id_nso, or_id_sbd, or_id, or_id_stato, or_issue_date, or_originator_document_reference_id
                FROM 
	                LANBERIA_NSO_Order O 
                WHERE O.codditt = " + CLN__STD.CStrSQL(strDitta) +
					  " AND or_id_nso = " & CLN__STD.NTSCInt(drTemp("xx_veltadex_id_nso")) & " AND or_id_sbd = " & CLN__STD.NTSCInt(drTemp("xx_veltadex_id_sbd"))

				dttTemp = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

				' Cloned only on the first pass, so later results are imported into the same
				' schema.
				If dttOut Is Nothing Then dttOut = dttTemp.Clone

				For Each drOrdine As DataRow In dttTemp.Rows
					If CLN__STD.NTSCInt(drOrdine("or_id_stato")) = 3 Or CLN__STD.NTSCInt(drOrdine("or_id_stato")) = 4 Then
						dttOut.ImportRow(drOrdine)
					End If
				Next
			Next
		Catch ex As Exception
			Throw New NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError, "", False))

		End Try
	End Sub
End Class
