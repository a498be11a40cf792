Imports System.Data.Common

''' <summary>
''' Data class of CLEQQREMF (loaded by name as BDQQREMF): the host's operators, the check that a
''' journal entry for the same open item is not already there, the causale settings, and the run log
''' table (LANBERIA_FEPA_RegLog). Values go to the database as parameters.
''' </summary>
Public Class CLDQQREMF
    Inherits CLD__BASE

    ' The operators in use, as OpNome/OpDescr.
    Public Overridable Function GetBusinessUsers(ByRef dtt As DataTable) As Boolean
        dtt = Query("SELECT opnome AS OpNome, opdescr AS OpDescr FROM OPERAT WHERE opinuso = 'S' ORDER BY opnome")
        Return True
    End Function

    ' False when the company already has a journal entry of the causale on the supplier's open item
    ' (year, series, number); nNumreg and dtDatreg then get that entry's number and date.
    Public Overridable Function ControllaPartitaInBusiness(ByVal strDitta As String, ByVal nConto As Integer, ByVal nAnno As Integer, ByVal strSerie As String,
                                                          ByVal nNumpar As Integer, ByVal nCausale As Integer, ByRef nNumreg As Integer, ByRef dtDatreg As Date) As Boolean
        Dim dtt As DataTable = Query("SELECT pn_numreg, pn_datreg FROM prinot WHERE codditt = @p0 AND (pn_conto = @p1 OR pn_contocf = @p1) AND pn_annpar = @p2 " &
                                     "AND pn_alfpar = @p3 AND pn_numpar = @p4 AND pn_causale = @p5 ORDER BY pn_datreg, pn_numreg",
                                     strDitta, nConto, nAnno, CLN__STD.NTSCStr(strSerie), nNumpar, nCausale)
        If dtt.Rows.Count = 0 Then Return True
        nNumreg = CLN__STD.NTSCInt(dtt.Rows(0)("pn_numreg"))
        dtDatreg = CLN__STD.NTSCDate(dtt.Rows(0)("pn_datreg"))
        Return False
    End Function

    ' The lines of a causale's settings (CAUCSET).
    Public Overridable Function GetCaucSet(ByVal strDitta As String, ByVal nCausale As Integer, ByRef dtt As DataTable) As Boolean
        dtt = Query("SELECT * FROM CAUCSET WHERE cs_codcauc = @p0 ORDER BY cs_riga", nCausale)
        Return dtt.Rows.Count > 0
    End Function

#Region " Log "

    Public Overridable Function LogGetStruttura(ByVal strTab As String) As DataTable
        Return Query("SELECT * FROM " & strTab & " WHERE 1 = 0")
    End Function

    Public Overridable Function LogInserisci(ByVal strTab As String, ByVal dtr As DataRow) As Boolean
        Esegui("INSERT INTO " & strTab & " (codditt, lg_data, lg_ora, lg_utente, lg_record, lg_operazione, lg_tipo, lg_descrizione) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
               dtr("codditt"), dtr("lg_data"), dtr("lg_ora"), dtr("lg_utente"), dtr("lg_record"), dtr("lg_operazione"), dtr("lg_tipo"), dtr("lg_descrizione"))
        Return True
    End Function

    Public Overridable Function LogLeggi(ByVal strTab As String, ByVal strDitta As String, ByVal dtDa As DateTime, ByVal dtA As DateTime, ByVal strUtente As String,
                                         ByVal strRiferimenti As String, ByVal bOttimistico As Boolean) As DataTable
        Dim strSQL As String = "SELECT * FROM " & strTab & " WHERE codditt = @p0 AND lg_data >= @p1 AND lg_data <= @p2"
        Dim dtt As DataTable = Query(strSQL & If(strUtente.Trim <> "", " AND lg_utente = @p3", "") &
                                     If(strRiferimenti.Trim <> "", If(bOttimistico, " AND lg_record LIKE @p4", " AND lg_record = @p4"), "") &
                                     " ORDER BY lg_data, lg_ora", strDitta, dtDa.Date, dtA.Date, strUtente.Trim,
                                     If(bOttimistico, "%" & strRiferimenti.Trim & "%", strRiferimenti.Trim))
        ' The times of the first and the last day bound the period too.
        For Each dtr As DataRow In dtt.Select()
            Dim dtMomento As DateTime = CLN__STD.NTSCDate(dtr("lg_data")).Date.Add(Ora(dtr("lg_ora")))
            If dtMomento < dtDa OrElse dtMomento > dtA Then dtt.Rows.Remove(dtr)
        Next
        dtt.AcceptChanges()
        Return dtt
    End Function

    Private Shared Function Ora(ByVal v As Object) As TimeSpan
        Dim ts As TimeSpan
        If TimeSpan.TryParse(CLN__STD.NTSCStr(v).Trim, ts) Then Return ts
        Return TimeSpan.Zero
    End Function

    ' Deletes the company's log up to the date (included).
    Public Overridable Function LogTabDelToDate(ByVal strDitta As String, ByVal dtAl As Date) As Boolean
        Esegui("DELETE FROM LANBERIA_FEPA_RegLog WHERE codditt = @p0 AND lg_data < @p1", strDitta, dtAl.Date.AddDays(1))
        Return True
    End Function

    ' The number of the company's log messages up to the date (included).
    Public Overridable Function LogTabGetNumRecAl(ByVal strDitta As String, ByVal dtAl As Date, ByRef nNumRec As Integer) As Boolean
        nNumRec = CLN__STD.NTSCInt(Query("SELECT COUNT(*) FROM LANBERIA_FEPA_RegLog WHERE codditt = @p0 AND lg_data < @p1", strDitta, dtAl.Date.AddDays(1)).Rows(0)(0))
        Return True
    End Function

    ' The dates of the company's first and last log message.
    Public Overridable Function LogTabGetIntDate(ByVal strDitta As String, ByRef dtIni As DateTime, ByRef dtFin As DateTime) As Boolean
        Dim dtt As DataTable = Query("SELECT MIN(lg_data), MAX(lg_data) FROM LANBERIA_FEPA_RegLog WHERE codditt = @p0", strDitta)
        If dtt.Rows.Count = 0 OrElse IsDBNull(dtt.Rows(0)(0)) Then Return False
        dtIni = CLN__STD.NTSCDate(dtt.Rows(0)(0))
        dtFin = CLN__STD.NTSCDate(dtt.Rows(0)(1))
        Return True
    End Function

#End Region

#Region " Accesso al database "

    ' Rows of a query whose values are the parameters @p0, @p1...
    Protected Overridable Function Query(ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
        Dim dtt As New DataTable
        Using conn As DbConnection = ApriDB()
            Using cmd As DbCommand = Comando(conn, strSQL, valori)
                Using rdr As DbDataReader = cmd.ExecuteReader()
                    dtt.Load(rdr)
                End Using
            End Using
        End Using
        For Each col As DataColumn In dtt.Columns
            col.ReadOnly = False
            col.AllowDBNull = True
            col.AutoIncrement = False
        Next
        dtt.PrimaryKey = Nothing
        Return dtt
    End Function

    Protected Overridable Function Esegui(ByVal strSQL As String, ByVal ParamArray valori() As Object) As Integer
        Using conn As DbConnection = ApriDB()
            Using cmd As DbCommand = Comando(conn, strSQL, valori)
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Private Function Comando(ByVal conn As DbConnection, ByVal strSQL As String, ByVal valori() As Object) As DbCommand
        If conn.State <> ConnectionState.Open Then conn.Open()
        Dim cmd As DbCommand = conn.CreateCommand()
        cmd.CommandText = strSQL
        For i As Integer = 0 To valori.Length - 1
            Dim par As DbParameter = cmd.CreateParameter()
            par.ParameterName = "@p" & i
            par.Value = If(valori(i), DBNull.Value)
            cmd.Parameters.Add(par)
        Next
        Return cmd
    End Function

#End Region

End Class
