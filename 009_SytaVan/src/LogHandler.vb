''' <summary>
''' The run log of the mass registration: each message goes to the grid's table (LogTable) and to the
''' log table of the database (LogTableName, LANBERIA_FEPA_RegLog by default) with date, time, user,
''' document (lg_record), operation and type; the entity's listeners get an event named after the type
''' (LOGMSG_INF/WAR/ERR). CaricaStoricoLog reads back the stored history with its filters.
''' </summary>
Public Class LogHandler
    Inherits CLE__BASE

    Public Enum LogTypeEnum As Integer
        LOGMSG_INF = 0
        LOGMSG_WAR = 1
        LOGMSG_ERR = 2
    End Enum

    Public LogTableName As String = "LANBERIA_FEPA_RegLog"
    Public LogTable As DataTable
    Protected oCldRemf As CLDQQREMF

    Public Overridable Sub InitExt(ByVal oCld As CLDQQREMF)
        oCldRemf = oCld
        ResetLogTable()
    End Sub

    ' An empty log with the columns of the log table (the messages of this run are added to it).
    Public Overridable Sub ResetLogTable()
        LogTable = oCldRemf.LogGetStruttura(LogTableName)
    End Sub

    Public Overridable Sub PutLog(ByVal tipo As LogTypeEnum, ByVal strMessaggio As String, ByVal strOperazione As String, Optional ByVal strRecord As String = "")
        Dim strTipo As String = tipo.ToString.Substring(7)
        Dim dtr As DataRow = LogTable.NewRow
        dtr("codditt") = strDittaCorrente
        dtr("lg_data") = Now.Date
        dtr("lg_ora") = Now.ToString("HH:mm:ss")
        dtr("lg_utente") = oApp.User.Nome
        dtr("lg_record") = If(strRecord, "")
        dtr("lg_operazione") = If(strOperazione, "")
        dtr("lg_tipo") = strTipo
        dtr("lg_descrizione") = If(strMessaggio, "")
        LogTable.Rows.Add(dtr)
        oCldRemf.LogInserisci(LogTableName, dtr)
        ThrowRemoteEvent(New NTSEventArgs(tipo.ToString, strMessaggio))
    End Sub

    ' The stored messages between the two moments (date and "HH:mm:ss"), of the user when given, whose
    ' document is strRiferimenti (or contains it, with the optimistic search).
    Public Overridable Sub CaricaStoricoLog(ByVal dtDaData As DateTime, ByVal strDaOra As String, ByVal dtAData As DateTime, ByVal strAOra As String,
                                            Optional ByVal strUtente As String = "", Optional ByVal strRiferimenti As String = "", Optional ByVal bOptimisticSearch As Boolean = False)
        LogTable = oCldRemf.LogLeggi(LogTableName, strDittaCorrente, Momento(dtDaData, strDaOra, "00:00:00"), Momento(dtAData, strAOra, "23:59:59"),
                                     CLN__STD.NTSCStr(strUtente), CLN__STD.NTSCStr(strRiferimenti), bOptimisticSearch)
    End Sub

    Private Shared Function Momento(ByVal dtData As DateTime, ByVal strOra As String, ByVal strDefault As String) As DateTime
        Dim ts As TimeSpan
        ' "24:00:00" (the form's end of day) and unreadable times stand for the default.
        If Not TimeSpan.TryParse(CLN__STD.NTSCStr(strOra).Trim, ts) OrElse ts.TotalHours >= 24 Then ts = TimeSpan.Parse(strDefault)
        Return dtData.Date.Add(ts)
    End Function

    ' The run holds no lock of its procedure: there is nothing to release.
    Public Overridable Function UnlockExec(ByVal oFiller As Object, ByVal strProcedura As String, ByVal bFiller As Boolean) As Boolean
        Return True
    End Function

End Class
