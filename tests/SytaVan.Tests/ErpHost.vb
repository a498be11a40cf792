Imports System.Data.SqlClient
Imports System.IO
Imports Lanveren.BusinessObject.Utilities.Utility

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: ErpHost.DatabasePerTest>

''' <summary>
''' The host as the launcher sets it up: an ERP database of the tests' own on the SQL Server stand-in
''' (host tables from stubs/Host/HostSchema.sql and ErpTables*.sql, the suite's tables from the integration
''' update AggBusiness), the application object in batch mode (messages go to the log file) and the menu object.
''' </summary>
Public Module ErpHost

    Public Const Server As String = "127.0.0.1,14330"
    Public Const Ditta As String = "DEMO"
    Private _conn As String

    ''' <summary>Each test starts on a new ERP database of its own.</summary>
    <AttributeUsage(AttributeTargets.Assembly)>
    Public Class DatabasePerTest
        Inherits Xunit.Sdk.BeforeAfterTestAttribute
        Public Overrides Sub Before(ByVal methodUnderTest As Reflection.MethodInfo)
            _conn = Nothing
        End Sub
    End Class

    Public ReadOnly Property Connessione As String
        Get
            If _conn Is Nothing Then _conn = CreaDatabase()
            Return _conn
        End Get
    End Property

    Private Function CreaDatabase() As String
        Dim strDb As String = "SytaVanT_" & Guid.NewGuid.ToString("N").Substring(0, 12)
        Dim csb As New SqlConnectionStringBuilder With {.DataSource = Server, .InitialCatalog = "master", .UserID = "sa", .Password = "BusinessFile!2026", .Encrypt = False}
        Using c As New SqlConnection(csb.ConnectionString)
            c.Open()
            Using cmd As New SqlCommand("CREATE DATABASE [" & strDb & "]", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        csb.InitialCatalog = strDb
        Using c As New SqlConnection(csb.ConnectionString)
            c.Open()
            For Each f As String In {"HostSchema.sql"}.Concat(Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "ErpTables*.sql").Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
                For Each stmt As String In File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f)).Split({";" & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim strSql As String = String.Join(vbLf, stmt.Split({vbLf}, StringSplitOptions.None).Where(Function(l) Not l.TrimStart.StartsWith("--")))
                    If strSql.Trim = "" Then Continue For
                    Using cmd As New SqlCommand(strSql, c)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            Next
            ' The suite's own tables, as the integration update creates them (AggBusiness beside the program).
            For Each q As queryXml In clsFile.ReadXml(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AggBusiness"))
                Using cmd As New SqlCommand(q.query, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return csb.ConnectionString
    End Function

    ''' <summary>A new application and menu object, as the launcher makes them; the log is a new file.</summary>
    Public Function NuovoMenu() As CLE__MENU
        Dim csb As New SqlConnectionStringBuilder(Connessione)
        Dim app As New CLE__APP With {.ConnectionString = Connessione, .Ditta = Ditta, .Batch = True,
                                      .ErrorLogFile = Path.GetTempFileName()}
        app.Db = New Global.CLS.CLDserver.CLA__DBAS With {.Nome = csb.InitialCatalog, .Server = csb.DataSource, .Ditta = Ditta, .ConnectionString = Connessione}
        app.User = New CLA__USER With {.Nome = "test"}
        Return New CLE__MENU(app) With {.oCleComm = New CLELBMENU With {.oApp = app}}
    End Function

    Public Function Log(ByVal menu As CLE__MENU) As String
        Return If(File.Exists(menu.App.ErrorLogFile), File.ReadAllText(menu.App.ErrorLogFile), "")
    End Function

    Public Function Esegui(ByVal strSql As String, ParamArray aParam() As Object) As DataTable
        Using c As New SqlConnection(Connessione)
            c.Open()
            Using cmd As New SqlCommand(strSql, c)
                For i As Integer = 0 To aParam.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, aParam(i))
                Next
                Dim dtt As New DataTable
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dtt)
                End Using
                Return dtt
            End Using
        End Using
    End Function

    ''' <summary>Opens a plug-in's form as RunChild does (assembly BNxxxx, its Init) and shows it.</summary>
    Public Function ApriForm(ByVal menu As CLE__MENU, ByVal strForm As String, ByVal strAssembly As String, Optional ByVal oParam As CLE__CLDP = Nothing) As Form
        Dim frm As Form = menu.NTSNewForm("SytaVan", strForm, strAssembly, oParam, Ditta)
        If frm IsNot Nothing Then
            frm.Show()
            Application.DoEvents()
        End If
        Return frm
    End Function

End Module
