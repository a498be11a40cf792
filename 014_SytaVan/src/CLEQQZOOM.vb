Imports System.Data.SqlClient

''' <summary>
''' Entity of the generic lookup FRMQQZOOM: it runs the caller's query (StringaQuery) with its where
''' clause, the typed description filter (stars and question marks already turned into % and _) on
''' the description field, and the group/order clauses, and fills the table named like the zoom.
''' </summary>
Public Class CLEQQZOOM
    Inherits CLE__BASN

    Public Overridable Function Apri(ByVal strNomeZoom As String, ByRef ds As DataSet, ByVal strDitta As String, ByVal strDescr As String,
                                     ByVal strCodPdc As String, ByVal nAnno As Integer, ByVal nEscomp As Integer, ByVal lContoCF As Integer,
                                     ByVal lCommessa As Integer, ByVal strTipo As String, ByVal strZoom As String, ByVal strWhereSql As String,
                                     ByVal strCampoDescrDB As String, ByVal bInArcproc As Boolean, ByVal strOrderBy As String, ByVal strGroupBy As String) As Boolean
        Dim strSQL As String = NTSCStr(strZoom).Trim
        Dim strWhere As String = NTSCStr(strWhereSql).Trim
        Try
            strDittaCorrente = strDitta

            ' The caller's where clause comes with or without its WHERE keyword.
            If strWhere <> "" Then
                If strWhere.ToUpper.StartsWith("AND ") Then strWhere = strWhere.Substring(4)
                If Not strWhere.ToUpper.StartsWith("WHERE ") Then strWhere = If(HasWhere(strSQL), "AND ", "WHERE ") & strWhere
                strSQL &= " " & strWhere
            End If

            ' The typed text filters the description field, as a parameter.
            If strDescr <> "" AndAlso NTSCStr(strCampoDescrDB).Trim <> "" Then
                strSQL &= If(HasWhere(strSQL), " AND ", " WHERE ") & strCampoDescrDB & " LIKE @descr"
            End If

            If NTSCStr(strGroupBy).Trim <> "" Then strSQL &= If(strGroupBy.Trim.ToUpper.StartsWith("GROUP BY"), " ", " GROUP BY ") & strGroupBy.Trim
            If NTSCStr(strOrderBy).Trim <> "" Then strSQL &= If(strOrderBy.Trim.ToUpper.StartsWith("ORDER BY"), " ", " ORDER BY ") & strOrderBy.Trim

            Dim dtt As New DataTable(strNomeZoom)
            Using dbConn As SqlConnection = CType(ocldBase.ApriDB(CLE__APP.DBTIPO.DBAZI), SqlConnection)
                Using cmd As New SqlCommand(strSQL, dbConn)
                    If strSQL.Contains("@descr") Then cmd.Parameters.AddWithValue("@descr", strDescr)
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dtt)
                    End Using
                End Using
            End Using

            If ds Is Nothing Then ds = New DataSet
            If ds.Tables.Contains(strNomeZoom) Then ds.Tables.Remove(strNomeZoom)
            ds.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            GestError(ex, Me, strSQL)
            Dim e As New NTSEventArgs("", ex.Message)
            ThrowRemoteEvent(e)
            Return False
        End Try
    End Function

    ' True when the text after the last closing bracket (so outside any subquery) has a WHERE.
    Protected Overridable Function HasWhere(ByVal strSQL As String) As Boolean
        Dim strCoda As String = strSQL.Substring(strSQL.LastIndexOf(")") + 1)
        Return System.Text.RegularExpressions.Regex.IsMatch(strCoda, "\bwhere\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

End Class
