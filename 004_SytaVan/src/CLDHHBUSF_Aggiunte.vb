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
