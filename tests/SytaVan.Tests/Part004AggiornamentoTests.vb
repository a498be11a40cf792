Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' 004 as the plug-ins' entities reach it: the suite's ERP update at a form's start (CLEHHBUSF.AggiornaDatabaseBusiness
''' through CLEQQAGDB) and new customer accounts made in a ledger group (CLEHHBUSF.CreaClienteFornitore).
''' </summary>
Public Class Part004AggiornamentoTests

    ' On an ERP database with the host's tables only, 017's entity (as FRMHHSTBG's start calls it) runs the shipped
    ' update: the suite's tables are made and the release recorded; a second start finds the company current.
    <Fact>
    Public Sub AggiornaDatabaseBusiness_CreaOggettiSuiteUnaVolta()
        Dim csb As New SqlConnectionStringBuilder With {.DataSource = Server, .InitialCatalog = "SytaVanAgg_" & Guid.NewGuid.ToString("N").Substring(0, 12),
                                                     .UserID = "sa", .Password = "BusinessFile!2026", .Encrypt = False}
        Using c As New SqlConnection(New SqlConnectionStringBuilder(csb.ConnectionString) With {.InitialCatalog = "master"}.ConnectionString)
            c.Open()
            Call New SqlCommand("CREATE DATABASE [" & csb.InitialCatalog & "]", c).ExecuteNonQuery()
            c.ChangeDatabase(csb.InitialCatalog)
            For Each stmt As String In File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HostSchema.sql")).Split({";" & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim strSql As String = String.Join(vbLf, stmt.Split({vbLf}, StringSplitOptions.None).Where(Function(l) Not l.TrimStart.StartsWith("--")))
                If strSql.Trim <> "" Then Call New SqlCommand(strSql, c).ExecuteNonQuery()
            Next
        End Using
        Dim app As New CLE__APP With {.ConnectionString = csb.ConnectionString, .Ditta = Ditta, .Batch = True, .ErrorLogFile = Path.GetTempFileName()}
        app.Db = New Global.CLS.CLDserver.CLA__DBAS With {.Nome = csb.InitialCatalog, .Server = csb.DataSource, .Ditta = Ditta, .ConnectionString = csb.ConnectionString}
        Dim menu As New CLE__MENU(app) With {.oCleComm = New CLELBMENU With {.oApp = app}}
        Dim o As Object = Nothing, strErr As String = ""
        Assert.True(CLN__STD.NTSIstanziaDll(app.ServerDir, app.NetDir, "BNHHSTBG", "BEHHSTBG", o, strErr), strErr)
        Assert.True(o.Init(app, Nothing, menu.oCleComm, "", False, "", ""), Log(menu))

        ' The update ships beside the programs (AggBusiness\); the test runner runs the core library from a copy of its own.
        Dim strProg As String = Path.Combine(Path.GetDirectoryName(GetType(Lanveren.BusinessObject.GestoreFramework.ClsBusConnessioni).Assembly.Location), "AggBusiness")
        Directory.CreateDirectory(strProg)
        For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AggBusiness"))
            File.Copy(f, Path.Combine(strProg, Path.GetFileName(f)), True)
        Next
        Dim nAzienda As Integer = 0, nDll As Integer = 0
        Assert.True(o.AggiornaDatabaseBusiness(nAzienda, nDll), Log(menu))
        Assert.Equal(0, nAzienda)
        Using c As New SqlConnection(csb.ConnectionString)
            c.Open()
            Assert.Equal(nDll, CInt(New SqlCommand("SELECT MAX(hh_prog) FROM LANBERIA_FE_Release", c).ExecuteScalar()))
            Assert.Equal(0, CInt(New SqlCommand("SELECT COUNT(*) FROM LANBERIA_FEPA_SchemiFattureDifferite", c).ExecuteScalar()))
        End Using
        Assert.False(o.AggiornaDatabaseBusiness(nAzienda, nDll), Log(menu))
        Assert.Equal(nDll, nAzienda)
    End Sub

    ' A new customer in group 1101 and one in group 1102 get the group followed by a five-digit progressive.
    <Fact>
    Public Sub CreaClienteFornitore_ContiNuoviDiDueMastri()
        If Esegui("SELECT * FROM tabanaz WHERE codditt = @p0", Ditta).Rows.Count = 0 Then
            Esegui("INSERT INTO tabanaz (codditt, tb_azrags) VALUES (@p0, 'DITTA DEMO')", Ditta)
        End If
        Esegui("INSERT INTO tabmast (codditt, tb_codmast, tb_desmast, tb_tipomast) VALUES (@p0, 1101, 'CLIENTI ITALIA', 'C'), (@p0, 1102, 'CLIENTI ESTERO', 'C')", Ditta)
        Dim menu = NuovoMenu()
        Dim o As Object = Nothing, strErr As String = ""
        Assert.True(CLN__STD.NTSIstanziaDll(menu.App.ServerDir, menu.App.NetDir, "BNHHBUSF", "BEHHBUSF", o, strErr), strErr)
        Dim busf As CLEHHBUSF = o
        Assert.True(busf.Init(menu.App, Nothing, menu.oCleComm, "", False, "", ""), Log(menu))

        Dim lConto1 As Integer = 0, lConto2 As Integer = 0
        Assert.True(busf.CreaClienteFornitore("01234567890", "", "IT", lConto1, "C", "ROSSI SRL", 1101, Nothing, strErr), strErr & Log(menu))
        Assert.True(busf.CreaClienteFornitore("09876543210", "", "FR", lConto2, "C", "DUPONT SARL", 1102, Nothing, strErr), strErr & Log(menu))
        Assert.Equal(110100001, lConto1)
        Assert.Equal(110200001, lConto2)
        Assert.Equal(2, Esegui("SELECT * FROM anagra WHERE codditt = @p0 AND an_conto IN (110100001, 110200001)", Ditta).Rows.Count)
    End Sub

End Class
