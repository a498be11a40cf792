' Members of CLDHHBUSF that its callers use and no file of the class declares.
Partial Public Class CLDHHBUSF

    ' Customization class that may replace a search (CLN__STD.CheckInvokeCustomFunction); none when not set.
    Public CustomClass As Object = Nothing

    ' Chart of accounts of the general ledger of the company (tabanaz.tb_azcodpcon).
    Public Function FaepCADC_GetPdcCgDittaCorrente(ByVal strDitta As String, ByRef strPdcCg As String, ByRef strMsgError As String) As Boolean
        strPdcCg = ""
        strMsgError = ""
        Try
            Using conn As System.Data.Common.DbConnection = ApriDB()
                Using cmd As System.Data.Common.DbCommand = conn.CreateCommand()
                    cmd.CommandText = "SELECT tb_azcodpcon FROM tabanaz WHERE codditt = @codditt"
                    Dim par As System.Data.Common.DbParameter = cmd.CreateParameter()
                    par.ParameterName = "@codditt"
                    par.Value = strDitta
                    cmd.Parameters.Add(par)
                    strPdcCg = NTSCStr(cmd.ExecuteScalar()).Trim()
                End Using
            End Using
            Return True
        Catch ex As Exception
            strMsgError = "Modulo:" & Me.GetType().ToString() & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Error:" & ex.Message
            Return False
        End Try
    End Function

End Class

' The CA-DC (analytic double-entry) lookups of the journal models, on the host's company and causale tables.
Partial Public Class CLDHHBUSF

    ' Chart of accounts of the analytic accounting of the company (tabanaz.tb_azcodpcca).
    Public Function FaepCADC_GetPdcCaDcDittaCorrente(ByVal strDitta As String, ByRef strPdcCaDc As String, ByRef strMsgError As String) As Boolean
        strPdcCaDc = ""
        strMsgError = ""
        Try
            strPdcCaDc = NTSCStr(FaepCADC_Scalar("SELECT tb_azcodpcca FROM tabanaz WHERE codditt = @p0", strDitta)).Trim()
            Return True
        Catch ex As Exception
            strMsgError = "Modulo:" & Me.GetType().ToString() & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Error:" & ex.Message
            Return False
        End Try
    End Function

    ' Analytic causale linked to a general-ledger causale (tabcauc.tb_caucaca of the company); 0 when none.
    Public Function FaepCADC_GetCauCaCaDcDaCauCG(ByVal strDitta As String, ByVal nCodCauCG As Integer, ByRef nCauCA As Integer, ByRef strMsgError As String) As Boolean
        nCauCA = 0
        strMsgError = ""
        Try
            nCauCA = NTSCInt(FaepCADC_Scalar("SELECT tb_caucaca FROM tabcauc WHERE codditt = @p0 AND tb_codcauc = @p1", strDitta, nCodCauCG))
            Return True
        Catch ex As Exception
            strMsgError = "Modulo:" & Me.GetType().ToString() & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Error:" & ex.Message
            Return False
        End Try
    End Function

    ' First value of a query whose values are the parameters @p0, @p1...
    Private Function FaepCADC_Scalar(ByVal strSQL As String, ByVal ParamArray valori() As Object) As Object
        Using conn As System.Data.Common.DbConnection = ApriDB()
            If conn.State <> ConnectionState.Open Then conn.Open()
            Using cmd As System.Data.Common.DbCommand = conn.CreateCommand()
                cmd.CommandText = strSQL
                For i As Integer = 0 To valori.Length - 1
                    Dim par As System.Data.Common.DbParameter = cmd.CreateParameter()
                    par.ParameterName = "@p" & i
                    par.Value = valori(i)
                    cmd.Parameters.Add(par)
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

End Class
