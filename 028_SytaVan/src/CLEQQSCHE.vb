Imports System.Data.SqlClient

''' <summary>
''' Entity of FRMQQSCHE: the invoice schemes of the company in LANBERIA_FEPA_SchemiFattureDifferite
''' (code, description, notes, the S/N filters that 024 reads when it matches orders), with new,
''' save (inserts, updates and deletes of the changed rows), restore, and the list of the number
''' decodings of LANBERIA_FE_MAP_DecodNumSerie for the XML number combo.
''' </summary>
Public Class CLEQQSCHE
    Inherits CLE__BASE

    ''' <summary>
    ''' Table name concatenated into every statement of the class, so it must stay a plain
    ''' identifier.
    ''' </summary>
    Public Const TABELLA As String = "LANBERIA_FEPA_SchemiFattureDifferite"

    ''' <summary>
    ''' Sets strDittaCorrente before anything else, because SetDefaultValue copies it into the
    ''' codditt default; the rows are read in code order before the base Apri gets the filled
    ''' dataset.
    ''' </summary>
    Public Overridable Overloads Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Try
            strDittaCorrente = strDitta
            ds = New DataSet
            ds.Tables.Add(Leggi("SELECT * FROM " & TABELLA & " WHERE codditt = @ditta ORDER BY tb_codschema", TABELLA, "@ditta", strDitta))
            ' Defaults from the database are applied first, so SetDefaultValue below only fills
            ' string columns those defaults left as Nothing or DBNull, while codditt is always
            ' forced to the current company.
            ocldBase.SetTableDefaultValueFromDB(TABELLA, ds)
            SetDefaultValue(ds)
            Return MyBase.Apri(strDitta, ds)
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gives every string column without a default an empty-string default, so rows made by NewRow
    ''' carry "" instead of DBNull in those columns.
    ''' </summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        For Each dc As DataColumn In ds.Tables(TABELLA).Columns
            If dc.ColumnName = "codditt" Then
                dc.DefaultValue = strDittaCorrente
            ElseIf dc.DataType Is GetType(String) AndAlso (dc.DefaultValue Is Nothing OrElse dc.DefaultValue Is DBNull.Value) Then
                dc.DefaultValue = ""
            End If
        Next
    End Sub

    ''' <summary>
    ''' A new scheme takes the next free code.
    ''' </summary>
    Public Overrides Function Nuovo() As Boolean
        Try
            Dim dtt As DataTable = dsShared.Tables(TABELLA)
            Dim lCod As Integer = 0
            ' Only current rows count, so deleted rows are ignored; the new code is the highest
            ' plus one, not the first gap. Codes 1, 3 and 7 give 8; an empty table gives 1.
            For Each dr As DataRow In dtt.Select("", "", DataViewRowState.CurrentRows)
                If NTSCInt(dr("tb_codschema")) > lCod Then lCod = NTSCInt(dr("tb_codschema"))
            Next
            Dim drNew As DataRow = dtt.NewRow
            drNew("codditt") = strDittaCorrente
            drNew("tb_codschema") = lCod + 1
            ' The row takes the column defaults set in SetDefaultValue for every column not
            ' assigned here.
            dtt.Rows.Add(drNew)
            bHasChanges = True
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    Public Overridable Function ControlliPreSalva() As Boolean
        ' With nothing changed there is nothing to check.
        If Not bHasChanges Then Return True
        Return TestPreSalva()
    End Function

    ''' <summary>
    ''' Each added or changed scheme needs a code from 1 to 9999 not used by another scheme, and a
    ''' description.
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean
        Dim dtt As DataTable = dsShared.Tables(TABELLA)
        ' Unchanged rows are not checked; only added and modified ones.
        For Each dr As DataRow In dtt.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            Dim lCod As Integer = NTSCInt(dr("tb_codschema"))
            If lCod < 1 OrElse lCod > 9999 Then
                Messaggio("Inserire un codice schema compreso tra 1 e 9999")
                Return False
            End If
            ' The count includes dr itself among current rows, so more than one means another
            ' scheme holds the code. Two rows with code 5 give a length of 2 and the message.
            If dtt.Select("tb_codschema = " & lCod, "", DataViewRowState.CurrentRows).Length > 1 Then
                Messaggio("Il codice schema " & lCod & " è già stato utilizzato")
                Return False
            End If
            If NTSCStr(dr("tb_desschema")).Trim = "" Then
                Messaggio("Descrizione schema obbligatoria")
                Return False
            End If
        Next
        Return True
    End Function

    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Dim dtt As DataTable = dsShared.Tables(TABELLA)
        Try
            ' A save for deletion skips the checks.
            If Not bDelete AndAlso Not TestPreSalva() Then Return False

            ' All statements share one connection and one transaction; if any Esegui throws, the
            ' transaction is disposed uncommitted and rolled back, and AcceptChanges below is
            ' skipped, so the row states stay as they were.
            Using dbConn As SqlConnection = CType(ocldBase.ApriDB(CLE__APP.DBTIPO.DBAZI), SqlConnection)
                Using tr As SqlTransaction = dbConn.BeginTransaction
                    ' Deleted rows have no Current version, so their key comes from the Original
                    ' values.
                    For Each dr As DataRow In dtt.Select("", "", DataViewRowState.Deleted)
                        Esegui(dbConn, tr, "DELETE FROM " & TABELLA & " WHERE codditt = @codditt AND tb_codschema = @old_tb_codschema", dr, DataRowVersion.Original)
                    Next
                    For Each dr As DataRow In dtt.Select("", "", DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)
                        ' Stamped before the statement is built, so these values are written with
                        ' the row.
                        If dtt.Columns.Contains("tb_ultagg") Then dr("tb_ultagg") = Now
                        If dtt.Columns.Contains("tb_operat") Then dr("tb_operat") = oApp.User.Nome
                        ' Every column is written, the key columns included, so an update can
                        ' change codditt or tb_codschema; the WHERE uses the @old_ values to find
                        ' the stored row.
                        Dim lstCol As New List(Of String)
                        For Each dc As DataColumn In dtt.Columns
                            lstCol.Add(dc.ColumnName)
                        Next
                        If dr.RowState = DataRowState.Added Then
                            Esegui(dbConn, tr, "INSERT INTO " & TABELLA & " (" & String.Join(", ", lstCol) & ") VALUES (@" & String.Join(", @", lstCol) & ")", dr, DataRowVersion.Current)
                        Else
                            Esegui(dbConn, tr, "UPDATE " & TABELLA & " SET " & String.Join(", ", lstCol.Select(Function(c) c & " = @" & c)) &
                                   " WHERE codditt = @old_codditt AND tb_codschema = @old_tb_codschema", dr, DataRowVersion.Current)
                        End If
                    Next
                    tr.Commit()
                End Using
            End Using

            ' Reached only after a commit: deleted rows leave the table and the others become
            ' Unchanged.
            dtt.AcceptChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Undoes the changes of the row at nRow among those that strFilter shows.
    ''' </summary>
    Public Overrides Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            Dim dtv As New DataView(dsShared.Tables(TABELLA), strFilter, "", DataViewRowState.CurrentRows)
            ' nRow indexes the filtered view of current rows, not dtt.Rows; an index out of range
            ' does nothing. RejectChanges on an added row removes it from the table.
            If nRow >= 0 AndAlso nRow < dtv.Count Then dtv(nRow).Row.RejectChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' cod/des of the number decodings, with an empty first entry for no decoding.
    ''' </summary>
    Public Overridable Function GetDtDecodNumserie(ByRef dtt As DataTable) As Boolean
        Try
            ' The one code column is returned twice, as cod and as des, for the combo's value and
            ' text.
            dtt = Leggi("SELECT hh_coddecod AS cod, hh_coddecod AS des FROM LANBERIA_FE_MAP_DecodNumSerie ORDER BY hh_coddecod", "DECODNUMSERIE")
            Dim drVuota As DataRow = dtt.NewRow
            drVuota("cod") = ""
            drVuota("des") = ""
            ' The empty row goes in at position 0, so the combo's first choice means no decoding.
            dtt.Rows.InsertAt(drVuota, 0)
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    Protected Overridable Function Leggi(ByVal strSQL As String, ByVal strNome As String, ByVal ParamArray aParam() As Object) As DataTable
        Dim dtt As New DataTable(strNome)
        Using dbConn As SqlConnection = CType(ocldBase.ApriDB(CLE__APP.DBTIPO.DBAZI), SqlConnection)
            Using cmd As New SqlCommand(strSQL, dbConn)
                ' aParam holds name and value pairs, such as "@ditta" then "DEMO"; a final
                ' unpaired item is skipped.
                For i As Integer = 0 To aParam.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(aParam(i)), aParam(i + 1))
                Next
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dtt)
                End Using
            End Using
        End Using
        Return dtt
    End Function

    ' Runs strSQL with @column (the row's version) and @old_column (its original values) parameters.
    Protected Overridable Sub Esegui(ByVal dbConn As SqlConnection, ByVal tr As SqlTransaction, ByVal strSQL As String, ByVal dr As DataRow, ByVal ver As DataRowVersion)
        Using cmd As New SqlCommand(strSQL, dbConn, tr)
            For Each dc As DataColumn In dr.Table.Columns
                ' A parameter is added only when the statement text contains its name. The @old_
                ' value uses the Original version when one exists and falls back to ver otherwise,
                ' as for added rows.
                If strSQL.Contains("@" & dc.ColumnName) Then cmd.Parameters.AddWithValue("@" & dc.ColumnName, dr(dc, ver))
                If strSQL.Contains("@old_" & dc.ColumnName) Then cmd.Parameters.AddWithValue("@old_" & dc.ColumnName, dr(dc, If(dr.HasVersion(DataRowVersion.Original), DataRowVersion.Original, ver)))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Protected Overridable Sub Messaggio(ByVal strMsg As String)
        ' The message is raised as a remote event with an empty first argument.
        Dim e As New NTSEventArgs("", strMsg)
        ThrowRemoteEvent(e)
    End Sub

End Class
